using System;
using System.Collections;
using System.Collections.Generic;
using System.Xml;

namespace MideVan {
	/// <summary>
	/// Sestetto di spostamenti nella risposta sismica spettrale
	/// </summary>
	[Serializable]
	public sealed class SdcSestettoSpo : ICloneable, IXmlConvertibile {
		/// <summary>Sestetto di spostamenti nella risposta sismica spettrale nullo.</summary>
		private static SdcSestettoSpo m_ses_nullo;
		/// <summary>Spostamento in direzione X</summary>
		private double m_Sx;
		/// <summary>Spostamento in direzione Y</summary>
		private double m_Sy;
		/// <summary>Spostamento in direzione Z</summary>
		private double m_Sz;
		/// <summary>Rotazione in direzione X</summary>
		private double m_Rx;
		/// <summary>Rotazione in direzione Y</summary>
		private double m_Ry;
		/// <summary>Rotazione in direzione Z</summary>
		private double m_Rz;

		/// <summary>
		/// Confronta due sestetti di spostamenti in funzione di una componente
		/// </summary>
		public static int Confronta(SdcSestettoSpo x, SdcSestettoSpo y, Sdc.CarSol3d sol, bool neg) {
			// Null instances sort after every non-null one. The early returns bypass the neg flip
			// below, so nulls stay last even for a descending order.
			if ((object)x == null && (object)y == null) { return 0; }
			if ((object)x == null) { return 1; }
			if ((object)y == null) { return -1; }
			int i = 0;
			// A sol value outside the six listed cases leaves i at 0, so the two instances count
			// as equal. A NaN component also gives 0, because both the < and > tests are false.
			switch (sol) {
			case Sdc.CarSol3d.NorX: if (x.m_Sx < y.m_Sx) { i = -1; } else if (x.m_Sx > y.m_Sx) { i = 1; } break;
			case Sdc.CarSol3d.NorY: if (x.m_Sy < y.m_Sy) { i = -1; } else if (x.m_Sy > y.m_Sy) { i = 1; } break;
			case Sdc.CarSol3d.NorZ: if (x.m_Sz < y.m_Sz) { i = -1; } else if (x.m_Sz > y.m_Sz) { i = 1; } break;
			case Sdc.CarSol3d.MomX: if (x.m_Rx < y.m_Rx) { i = -1; } else if (x.m_Rx > y.m_Rx) { i = 1; } break;
			case Sdc.CarSol3d.MomY: if (x.m_Ry < y.m_Ry) { i = -1; } else if (x.m_Ry > y.m_Ry) { i = 1; } break;
			case Sdc.CarSol3d.MomZ: if (x.m_Rz < y.m_Rz) { i = -1; } else if (x.m_Rz > y.m_Rz) { i = 1; } break;
			}
			// neg turns the ascending order into a descending one. For example, 1 becomes -1. It
			// changes only the order of non-null instances.
			if (neg) { return (0 - i); } else { return i; }
		}

		/// <summary>
		/// Inizializza
		/// </summary>
		public SdcSestettoSpo() {
			// Fields of a new instance already start at zero, so this call only keeps the
			// constructor in line with Azzera.
			Azzera();
		}

		/// <summary>
		/// Inizializza
		/// </summary>
		public SdcSestettoSpo(double Spox, double Spoy, double Spoz, double Rotx, double Roty, double Rotz) {
			m_Sx = Spox;
			m_Sy = Spoy;
			m_Sz = Spoz;
			m_Rx = Rotx;
			m_Ry = Roty;
			m_Rz = Rotz;
		}

		/// <summary>
		/// Runs once before the first use of the type, so Nullo is never null when it is read.
		/// </summary>
		static SdcSestettoSpo() {
			m_ses_nullo = new SdcSestettoSpo(0d, 0d, 0d, 0d, 0d, 0d);
		}

		#region Variabili di stato

		/// <summary>Sestetto di spostamenti nella risposta sismica spettrale nullo.</summary>
		public static SdcSestettoSpo Nullo {
			// Every caller gets the same shared instance, and it has public setters. Writing
			// through Nullo changes the zero value everywhere, so use Clone() on it before
			// changing it.
			get { return (m_ses_nullo); }
		}

		/// <summary>Spostamento in direzione X</summary>
		public double SpoX {
			get { return (m_Sx); }
			set { m_Sx = value; }
		}
		/// <summary>Spostamento in direzione Y</summary>
		public double SpoY {
			get { return (m_Sy); }
			set { m_Sy = value; }
		}
		/// <summary>Spostamento in direzione Z</summary>
		public double SpoZ {
			get { return (m_Sz); }
			set { m_Sz = value; }
		}
		/// <summary>Rotazione in direzione X</summary>
		public double RotX {
			get { return (m_Rx); }
			set { m_Rx = value; }
		}
		/// <summary>Rotazione in direzione Y</summary>
		public double RotY {
			get { return (m_Ry); }
			set { m_Ry = value; }
		}
		/// <summary>Rotazione in direzione Z</summary>
		public double RotZ {
			get { return (m_Rz); }
			set { m_Rz = value; }
		}
		#endregion
		#region Metodi

		/// <summary>
		/// Azzera tutte le variabili di stato della classe
		/// </summary>
		public void Azzera() {
			m_Sx = 0;
			m_Sy = 0;
			m_Sz = 0;
			m_Rx = 0;
			m_Ry = 0;
			m_Rz = 0;
		}
		/// <summary>
		/// Crea una copia esatta di questo oggetto
		/// </summary>
		object System.ICloneable.Clone() {
			return (this.Clone());
		}
		/// <summary>
		/// Crea una copia esatta di questo oggetto
		/// </summary>
		public SdcSestettoSpo Clone() {
			// A memberwise copy is enough because all the state is six doubles. The copy is fully
			// independent of this instance.
			return ((SdcSestettoSpo)this.MemberwiseClone());
		}
		/// <summary>
		/// Restituisce True if this instance is equal to the supplied object.
		/// </summary>
		public override Boolean Equals(Object obj) {
			// Equality needs all six components to match exactly, with no tolerance. 0.0 and -0.0
			// count as equal, and a NaN component never equals anything, not even its own copy.
			if (obj == null) { return (false); }
			if (!(obj is SdcSestettoSpo)) { return (false); }
			SdcSestettoSpo s = (SdcSestettoSpo)obj;
			if (m_Sx != s.m_Sx) { return (false); }
			if (m_Sy != s.m_Sy) { return (false); }
			if (m_Sz != s.m_Sz) { return (false); }
			if (m_Rx != s.m_Rx) { return (false); }
			if (m_Ry != s.m_Ry) { return (false); }
			if (m_Rz != s.m_Rz) { return (false); }
			return (true);
		}
		/// <summary>
		/// Restituisce True se le due istanze sono uguali.
		/// </summary>
		public static Boolean operator ==(SdcSestettoSpo a, SdcSestettoSpo b) {
			// Two nulls are equal, and null never equals an instance. The cast to object avoids
			// calling this operator again.
			if (((object)a) == null) { return ((object)b == null); }
			return (a.Equals(b));
		}
		/// <summary>
		/// Restituisce True se le due istanze non sono uguali.
		/// </summary>
		public static Boolean operator !=(SdcSestettoSpo a, SdcSestettoSpo b) {
			return (!(a == b));
		}

		/// <summary>
		/// Restituisce in un oggetto XmlWriter la codifica XML di questa istanza
		/// </summary>
		public void ConvertiInXml(XmlWriter wrt, string ns_uri) {
			wrt.WriteStartElement("SdcSestettoSpo", ns_uri);
			// The version attribute is written first because ConvertiDaXml reads it as the first
			// attribute and rejects the element otherwise.
			wrt.WriteAttributeString("versione", ns_uri, "1.0");
			// XmlConvert writes the number in an invariant format, so the text does not depend on
			// the current culture and reads back to the same value.
			wrt.WriteAttributeString("Sx", ns_uri, XmlConvert.ToString(m_Sx));
			wrt.WriteAttributeString("Sy", ns_uri, XmlConvert.ToString(m_Sy));
			wrt.WriteAttributeString("Sz", ns_uri, XmlConvert.ToString(m_Sz));
			wrt.WriteAttributeString("Rx", ns_uri, XmlConvert.ToString(m_Rx));
			wrt.WriteAttributeString("Ry", ns_uri, XmlConvert.ToString(m_Ry));
			wrt.WriteAttributeString("Rz", ns_uri, XmlConvert.ToString(m_Rz));
			wrt.WriteEndElement();
		}
		/// <summary>
		/// Inizializza questa istanza in base al contenuto di un oggetto XmlReader
		/// </summary>
		public void ConvertiDaXml(XmlReader rdr, string ns_uri) {
			// The reader must already be on the start tag of this element. Any other node or name
			// throws.
			if (rdr.NodeType != XmlNodeType.Element || rdr.LocalName != "SdcSestettoSpo") { throw new ErrXmlConvNomeElementoException("SdcSestettoSpo", rdr.LocalName); }
			// versione must be the first attribute. If it comes later, even with a valid value,
			// the element is rejected.
			if (!rdr.MoveToFirstAttribute() || rdr.LocalName != "versione") { throw new ErrXmlConvAttributoMancanteException("SdcSestettoSpo", "versione"); }
			switch (rdr.Value) {
			case "1.0":
				break;
			default:
				// Only version 1.0 is accepted. Add a case here before writing a new version, or
				// older readers will reject it.
				throw new ErrXmlConvVersioneException("SdcSestettoSpo", rdr.Value);
			}
			// Unknown attributes are ignored. A missing component keeps the value this instance
			// already had, so call Azzera first if a missing attribute should mean zero.
			while (rdr.MoveToNextAttribute()) {
				switch (rdr.LocalName) {
				case "Sx": m_Sx = XmlConvert.ToDouble(rdr.Value); break;
				case "Sy": m_Sy = XmlConvert.ToDouble(rdr.Value); break;
				case "Sz": m_Sz = XmlConvert.ToDouble(rdr.Value); break;
				case "Rx": m_Rx = XmlConvert.ToDouble(rdr.Value); break;
				case "Ry": m_Ry = XmlConvert.ToDouble(rdr.Value); break;
				case "Rz": m_Rz = XmlConvert.ToDouble(rdr.Value); break;
				}
			}
			// Skip moves the reader past the whole element, children included, so the caller
			// continues at the next sibling.
			rdr.Skip();
		}
		/// <summary>
		/// Compone il nome di un elemento XML con una determinata codifica
		/// </summary>
		public static string NomeElementoXml(string ns_prefix) {
			// For example, prefix "s" gives "s:SdcSestettoSpo". A null or empty prefix gives the
			// bare name.
			if (string.IsNullOrEmpty(ns_prefix)) { return ("SdcSestettoSpo"); } else { return (ns_prefix + ":SdcSestettoSpo"); }
		}

		#endregion

		#region Comparatori tra istanze di questo oggetto

		/// <summary>
		/// Confronta due sestetti di spostamenti in funzione dello spostamento SpoX
		/// </summary>
		public class ConfrontaPerSxCres : IComparer, IComparer<SdcSestettoSpo> {
			/// <summary>
			///  Inizializza
			/// </summary>
			public ConfrontaPerSxCres() { }
			/// <summary>
			/// Confronta due istanze di tipo  "SdcSestettoSpo'
			/// </summary>
			public int Compare(Object x, Object y) {
				// Nulls sort last, the same as in Confronta.
				if (x == null && y == null) { return (0); }
				if (x == null) { return (1); }
				if (y == null) { return (-1); }
				SdcSestettoSpo xx = (SdcSestettoSpo)x; SdcSestettoSpo yy = (SdcSestettoSpo)y;
				return (Compare(xx, yy));
			}
			/// <summary>
			///Confronta due istanze di tipo  "SdcSestettoSpo'
			/// </summary>
			public int Compare(SdcSestettoSpo x, SdcSestettoSpo y) {
				// Both arguments must be non-null. Only the object overload checks for null. A NaN
				// value compares equal to every value.
				if (x.m_Sx < y.m_Sx) { return (-1); }
				if (x.m_Sx > y.m_Sx) { return (1); }
				return (0);
			}
		}
		/// <summary>
		/// Confronta due sestetti di spostamenti in funzione dello spostamento SpoY
		/// </summary>
		public class ConfrontaPerSyCres : IComparer, IComparer<SdcSestettoSpo> {
			/// <summary>
			///  Inizializza
			/// </summary>
			public ConfrontaPerSyCres() { }
			/// <summary>
			/// Confronta due istanze di tipo  "SdcSestettoSpo'
			/// </summary>
			public int Compare(Object x, Object y) {
				if (x == null && y == null) { return (0); }
				if (x == null) { return (1); }
				if (y == null) { return (-1); }
				SdcSestettoSpo xx = (SdcSestettoSpo)x; SdcSestettoSpo yy = (SdcSestettoSpo)y;
				return (Compare(xx, yy));
			}
			/// <summary>
			///Confronta due istanze di tipo  "SdcSestettoSpo'
			/// </summary>
			public int Compare(SdcSestettoSpo x, SdcSestettoSpo y) {
				if (x.m_Sy < y.m_Sy) { return (-1); }
				if (x.m_Sy > y.m_Sy) { return (1); }
				return (0);
			}
		}
		/// <summary>
		/// Confronta due sestetti di spostamenti in funzione dello spostamento SpoZ
		/// </summary>
		public class ConfrontaPerSzCres : IComparer, IComparer<SdcSestettoSpo> {
			/// <summary>
			///  Inizializza
			/// </summary>
			public ConfrontaPerSzCres() { }
			/// <summary>
			/// Confronta due istanze di tipo  "SdcSestettoSpo'
			/// </summary>
			public int Compare(Object x, Object y) {
				if (x == null && y == null) { return (0); }
				if (x == null) { return (1); }
				if (y == null) { return (-1); }
				SdcSestettoSpo xx = (SdcSestettoSpo)x; SdcSestettoSpo yy = (SdcSestettoSpo)y;
				return (Compare(xx, yy));
			}
			/// <summary>
			///Confronta due istanze di tipo  "SdcSestettoSpo'
			/// </summary>
			public int Compare(SdcSestettoSpo x, SdcSestettoSpo y) {
				if (x.m_Sz < y.m_Sz) { return (-1); }
				if (x.m_Sz > y.m_Sz) { return (1); }
				return (0);
			}
		}
		/// <summary>
		/// Confronta due sestetti di spostamenti in funzione della rotazione RotX
		/// </summary>
		public class ConfrontaPerRxCres : IComparer, IComparer<SdcSestettoSpo> {
			/// <summary>
			///  Inizializza
			/// </summary>
			public ConfrontaPerRxCres() { }
			/// <summary>
			/// Confronta due istanze di tipo  "SdcSestettoSpo'
			/// </summary>
			public int Compare(Object x, Object y) {
				if (x == null && y == null) { return (0); }
				if (x == null) { return (1); }
				if (y == null) { return (-1); }
				SdcSestettoSpo xx = (SdcSestettoSpo)x; SdcSestettoSpo yy = (SdcSestettoSpo)y;
				return (Compare(xx, yy));
			}
			/// <summary>
			///Confronta due istanze di tipo  "SdcSestettoSpo'
			/// </summary>
			public int Compare(SdcSestettoSpo x, SdcSestettoSpo y) {
				if (x.m_Rx < y.m_Rx) { return (-1); }
				if (x.m_Rx > y.m_Rx) { return (1); }
				return (0);
			}
		}
		/// <summary>
		/// Confronta due sestetti di spostamenti in funzione della rotazione RotY
		/// </summary>
		public class ConfrontaPerRyCres : IComparer, IComparer<SdcSestettoSpo> {
			/// <summary>
			///  Inizializza
			/// </summary>
			public ConfrontaPerRyCres() { }
			/// <summary>
			/// Confronta due istanze di tipo  "SdcSestettoSpo'
			/// </summary>
			public int Compare(Object x, Object y) {
				if (x == null && y == null) { return (0); }
				if (x == null) { return (1); }
				if (y == null) { return (-1); }
				SdcSestettoSpo xx = (SdcSestettoSpo)x; SdcSestettoSpo yy = (SdcSestettoSpo)y;
				return (Compare(xx, yy));
			}
			/// <summary>
			///Confronta due istanze di tipo  "SdcSestettoSpo'
			/// </summary>
			public int Compare(SdcSestettoSpo x, SdcSestettoSpo y) {
				if (x.m_Ry < y.m_Ry) { return (-1); }
				if (x.m_Ry > y.m_Ry) { return (1); }
				return (0);
			}
		}
		/// <summary>
		/// Confronta due sestetti di spostamenti in funzione della rotazione RotZ
		/// </summary>
		public class ConfrontaPerRzCres : IComparer, IComparer<SdcSestettoSpo> {
			/// <summary>
			///  Inizializza
			/// </summary>
			public ConfrontaPerRzCres() { }
			/// <summary>
			/// Confronta due istanze di tipo  "SdcSestettoSpo'
			/// </summary>
			public int Compare(Object x, Object y) {
				if (x == null && y == null) { return (0); }
				if (x == null) { return (1); }
				if (y == null) { return (-1); }
				SdcSestettoSpo xx = (SdcSestettoSpo)x; SdcSestettoSpo yy = (SdcSestettoSpo)y;
				return (Compare(xx, yy));
			}
			/// <summary>
			///Confronta due istanze di tipo  "SdcSestettoSpo'
			/// </summary>
			public int Compare(SdcSestettoSpo x, SdcSestettoSpo y) {
				if (x.m_Rz < y.m_Rz) { return (-1); }
				if (x.m_Rz > y.m_Rz) { return (1); }
				return (0);
			}
		}

		#endregion
	}

	/// <summary>
	/// Terna di sollecitazioni che rappresentano uno stato di equilibrio piano di un concio
	/// (assougettamento puntuale)
	/// </summary>
	[Serializable]
	public sealed class SdcTernaSol : ICloneable, IXmlConvertibile {
		/// <summary>Terna di sollecitazioni nulla.</summary>
		private static SdcTernaSol m_ter_nulla;
		/// <summary>Sollecitazione normale</summary>
		private double m_N;
		/// <summary>Sollecitazione tagliante</summary>
		private double m_T;
		/// <summary>Momento flettente</summary>
		private double m_M;

		/// <summary>
		/// Confronta due terne di sollecitazioni in funzione di una componente, max o min
		/// </summary>
		public static int Confronta(SdcTernaSol x, SdcTernaSol y, Sdc.CarSol2d sol, bool neg) {
			// Nulls sort last. The neg flip does not apply to them, because these returns leave
			// before it.
			if ((object)x == null && (object)y == null) { return 0; }
			if ((object)x == null) { return 1; }
			if ((object)y == null) { return -1; }
			int i = 0;
			switch (sol) {
			// Only these three components are compared. Any other sol value gives 0.
			case global::MideVan.Sdc.CarSol2d.NorX: if (x.m_N < y.m_N) { i = -1; } else if (x.m_N > y.m_N) { i = 1; } break;
			case global::MideVan.Sdc.CarSol2d.TagY: if (x.m_T < y.m_T) { i = -1; } else if (x.m_T > y.m_T) { i = 1; } break;
			case global::MideVan.Sdc.CarSol2d.MomZ: if (x.m_M < y.m_M) { i = -1; } else if (x.m_M > y.m_M) { i = 1; } break;
			}
			// With neg set, the order becomes descending, so the instance with the larger
			// component comes first.
			if (neg) { return (-1 * i); } else { return (i); }
		}

		/// <summary>
		/// Inizializza
		/// </summary>
		public SdcTernaSol() {
			// Fields of a new instance already start at zero, so this call only keeps the
			// constructor in line with Azzera.
			Azzera();
		}
		/// <summary>
		/// Inizializza
		/// </summary>
		public SdcTernaSol(double N, double T, double M) {
			m_N = N;
			m_T = T;
			m_M = M;
		}
		/// <summary>
		/// Inizializza
		/// </summary>
		public SdcTernaSol(SdcTernaSol t) : this(t.Nor, t.Tag, t.Mom) { }

		/// <summary>
		/// Runs once before the first use of the type, so Nulla is never null when it is read.
		/// </summary>
		static SdcTernaSol() {
			m_ter_nulla = new SdcTernaSol(0d, 0d, 0d);
		}

		#region Variabili di stato

		/// <summary>Terna di sollecitazioni nulla.</summary>
		public static SdcTernaSol Nulla {
			// Every caller gets the same shared instance, and it has public setters. Changing it
			// changes the zero value everywhere. Somma on it is an example of such a change.
			get { return (m_ter_nulla); }
		}

		/// <summary>Sollecitazione normale</summary>
		public double Nor {
			get { return (m_N); }
			set { m_N = value; }
		}
		/// <summary>Sollecitazione tagliante</summary>
		public double Tag {
			get { return (m_T); }
			set { m_T = value; }
		}
		/// <summary>Momento flettente</summary>
		public double Mom {
			get { return (m_M); }
			set { m_M = value; }
		}
		#endregion
		#region Metodi

		/// <summary>
		/// Azzera tutte le variabili di stato della classe
		/// </summary>
		public void Azzera() {
			m_N = 0;
			m_T = 0;
			m_M = 0;
		}
		/// <summary>
		/// Somma una ternma di sollecitazioni a quella attuale
		/// </summary>
		public void Somma(double N, double T, double M) {
			// Somma changes this instance in place. For example, (1, 2, 3) plus (4, 5, 6) gives
			// (5, 7, 9).
			m_N = m_N + N;
			m_T = m_T + T;
			m_M = m_M + M;
		}
		/// <summary>
		/// Somma una ternma di sollecitazioni a quella attuale
		/// </summary>
		public void Somma(SdcTernaSol t) {
			// t must be non-null.
			Somma(t.Nor, t.Tag, t.Mom);
		}
		/// <summary>Somma due terne di sollecitazioni.</summary>
		public static SdcTernaSol operator +(SdcTernaSol a, SdcTernaSol b) {
			// Unlike Somma, both operators leave their operands unchanged and return a new
			// instance. Neither operand may be null.
			return (new SdcTernaSol(a.Nor + b.Nor, a.Tag + b.Tag, a.Mom + b.Mom));
		}
		/// <summary>Differenza tra due terne di sollecitazioni.</summary>
		public static SdcTernaSol operator -(SdcTernaSol a, SdcTernaSol b) {
			return (new SdcTernaSol(a.Nor - b.Nor, a.Tag - b.Tag, a.Mom - b.Mom));
		}
		/// <summary>
		/// Crea una copia esatta di questo oggetto
		/// </summary>
		object System.ICloneable.Clone() {
			return (this.Clone());
		}
		/// <summary>
		/// Crea una copia esatta di questo oggetto
		/// </summary>
		public SdcTernaSol Clone() {
			// A memberwise copy is enough because all the state is three doubles.
			return ((SdcTernaSol)this.MemberwiseClone());
		}
		/// <summary>
		/// Restituisce True if this instance is equal to the supplied object.
		/// </summary>
		public override Boolean Equals(Object obj) {
			// Equality needs all three components to match exactly, with no tolerance. A NaN
			// component never equals anything.
			if (obj == null) { return (false); }
			if (!(obj is SdcTernaSol)) { return (false); }
			SdcTernaSol ter = (SdcTernaSol)obj;
			if (m_N != ter.m_N) { return (false); }
			if (m_T != ter.m_T) { return (false); }
			if (m_M != ter.m_M) { return (false); }
			return (true);
		}
		/// <summary>
		/// Restituisce True se le due istanze sono uguali.
		/// </summary>
		public static Boolean operator ==(SdcTernaSol a, SdcTernaSol b) {
			// Two nulls are equal, and null never equals an instance. The cast to object avoids
			// calling this operator again.
			if (((object)a) == null) { return ((object)b == null); }
			return (a.Equals(b));
		}
		/// <summary>
		/// Restituisce True se le due istanze non sono uguali.
		/// </summary>
		public static Boolean operator !=(SdcTernaSol a, SdcTernaSol b) {
			return (!(a == b));
		}

		/// <summary>
		/// Restituisce in un oggetto XmlWriter la codifica XML di questa istanza
		/// </summary>
		public void ConvertiInXml(XmlWriter wrt, string ns_uri) {
			wrt.WriteStartElement("SdcTernaSol", ns_uri);
			// The version attribute is written first because ConvertiDaXml reads it as the first
			// attribute and rejects the element otherwise.
			wrt.WriteAttributeString("versione", ns_uri, "1.0");
			wrt.WriteAttributeString("Nor", ns_uri, XmlConvert.ToString(m_N));
			wrt.WriteAttributeString("Tag", ns_uri, XmlConvert.ToString(m_T));
			wrt.WriteAttributeString("Mom", ns_uri, XmlConvert.ToString(m_M));
			wrt.WriteEndElement();
		}
		/// <summary>
		/// Inizializza questa istanza in base al contenuto di un oggetto XmlReader
		/// </summary>
		public void ConvertiDaXml(XmlReader rdr, string ns_uri) {
			// The reader must already be on the start tag of this element. Any other node or name
			// throws.
			if (rdr.NodeType != XmlNodeType.Element || rdr.LocalName != "SdcTernaSol") { throw new ErrXmlConvNomeElementoException("SdcTernaSol", rdr.LocalName); }
			// versione must be the first attribute. If it comes later, the element is rejected.
			if (!rdr.MoveToFirstAttribute() || rdr.LocalName != "versione") { throw new ErrXmlConvAttributoMancanteException("SdcTernaSol", "versione"); }
			switch (rdr.Value) {
			case "1.0":
				break;
			default:
				throw new ErrXmlConvVersioneException("SdcTernaSol", rdr.Value);
			}
			// Unknown attributes are ignored. A missing component keeps its earlier value, so call
			// Azzera first if a missing attribute should mean zero.
			while (rdr.MoveToNextAttribute()) {
				switch (rdr.LocalName) {
				case "Nor": m_N = XmlConvert.ToDouble(rdr.Value); break;
				case "Tag": m_T = XmlConvert.ToDouble(rdr.Value); break;
				case "Mom": m_M = XmlConvert.ToDouble(rdr.Value); break;
				}
			}
			// Skip moves the reader past the whole element, so the caller continues at the next
			// sibling.
			rdr.Skip();
		}
		/// <summary>
		/// Compone il nome di un elemento XML con una determinata codifica
		/// </summary>
		public static string NomeElementoXml(string ns_prefix) {
			// For example, prefix "s" gives "s:SdcTernaSol".
			if (string.IsNullOrEmpty(ns_prefix)) { return ("SdcTernaSol"); } else { return (ns_prefix + ":SdcTernaSol"); }
		}

		#endregion

		#region Comparatori tra istanze di questo oggetto

		/// <summary>
		/// Confronta due tenere di sollecitazioni in funzione di N, crescente
		/// </summary>
		public class ConfrontaPerNCres : IComparer, IComparer<SdcTernaSol> {
			/// <summary>
			///  Inizializza
			/// </summary>
			public ConfrontaPerNCres() { }
			/// <summary>
			/// Confronta due istanze di tipo  "SdcTernaSol'
			/// </summary>
			public int Compare(Object x, Object y) {
				// Nulls sort last.
				if (x == null && y == null) { return (0); }
				if (x == null) { return (1); }
				if (y == null) { return (-1); }
				SdcTernaSol xx = (SdcTernaSol)x; SdcTernaSol yy = (SdcTernaSol)y;
				return (Compare(xx, yy));
			}
			/// <summary>
			/// Confronta due istanze di tipo  "SdcTernaSol'
			/// </summary>
			public int Compare(SdcTernaSol x, SdcTernaSol y) {
				if (x.m_N < y.m_N) { return (-1); }
				if (x.m_N > y.m_N) { return (1); }
				return (0);
			}
		}
		/// <summary>
		/// Confronta due terne di sollecitazioni in funzione di N, decrescente
		/// </summary>
		public class ConfrontaPerNDecr : IComparer, IComparer<SdcTernaSol> {
			/// <summary>
			///  Inizializza
			/// </summary>
			public ConfrontaPerNDecr() { }
			/// <summary>
			/// Confronta due istanze di tipo  "SdcTernaSol'
			/// </summary>
			public int Compare(Object x, Object y) {
				if (x == null && y == null) { return (0); }
				// Nulls still sort last here, even though the non-null order is descending.
				if (x == null) { return (1); }
				if (y == null) { return (-1); }
				SdcTernaSol xx = (SdcTernaSol)x; SdcTernaSol yy = (SdcTernaSol)y;
				return (Compare(xx, yy));
			}
			/// <summary>
			/// Confronta due istanze di tipo  "SdcTernaSol'
			/// </summary>
			public int Compare(SdcTernaSol x, SdcTernaSol y) {
				// This is the reverse of ConfrontaPerNCres, so the largest N comes first.
				if (x.m_N < y.m_N) { return (1); }
				if (x.m_N > y.m_N) { return (-1); }
				return (0);
			}
		}
		/// <summary>
		/// Confronta due terne di sollecitazioni in funzione di T, crescente
		/// </summary>
		public class ConfrontaPerTCres : IComparer, IComparer<SdcTernaSol> {
			/// <summary>
			///  Inizializza
			/// </summary>
			public ConfrontaPerTCres() { }
			/// <summary>
			/// Confronta due istanze di tipo  "SdcTernaSol'
			/// </summary>
			public int Compare(Object x, Object y) {
				if (x == null && y == null) { return (0); }
				if (x == null) { return (1); }
				if (y == null) { return (-1); }
				SdcTernaSol xx = (SdcTernaSol)x; SdcTernaSol yy = (SdcTernaSol)y;
				return (Compare(xx, yy));
			}
			/// <summary>
			/// Confronta due istanze di tipo  "SdcTernaSol'
			/// </summary>
			public int Compare(SdcTernaSol x, SdcTernaSol y) {
				if (x.m_T < y.m_T) { return (-1); }
				if (x.m_T > y.m_T) { return (1); }
				return (0);
			}
		}
		/// <summary>
		/// Confronta due terne di sollecitazioni in funzione di T, decrescente
		/// </summary>
		public class ConfrontaPerTDecr : IComparer, IComparer<SdcTernaSol> {
			/// <summary>
			///  Inizializza
			/// </summary>
			public ConfrontaPerTDecr() { }
			/// <summary>
			/// Confronta due istanze di tipo  "SdcTernaSol'
			/// </summary>
			public int Compare(Object x, Object y) {
				if (x == null && y == null) { return (0); }
				if (x == null) { return (1); }
				if (y == null) { return (-1); }
				SdcTernaSol xx = (SdcTernaSol)x; SdcTernaSol yy = (SdcTernaSol)y;
				return (Compare(xx, yy));
			}
			/// <summary>
			/// Confronta due istanze di tipo  "SdcTernaSol'
			/// </summary>
			public int Compare(SdcTernaSol x, SdcTernaSol y) {
				// This is the reverse of ConfrontaPerTCres, so the largest T comes first.
				if (x.m_T < y.m_T) { return (1); }
				if (x.m_T > y.m_T) { return (-1); }
				return (0);
			}
		}
		/// <summary>
		/// Confronta due terne di sollecitazioni in funzione di M, crescente
		/// </summary>
		public class ConfrontaPerMCres : IComparer, IComparer<SdcTernaSol> {
			/// <summary>
			///  Inizializza
			/// </summary>
			public ConfrontaPerMCres() { }
			/// <summary>
			/// Confronta due istanze di tipo  "SdcTernaSol'
			/// </summary>
			public int Compare(Object x, Object y) {
				if (x == null && y == null) { return (0); }
				if (x == null) { return (1); }
				if (y == null) { return (-1); }
				SdcTernaSol xx = (SdcTernaSol)x; SdcTernaSol yy = (SdcTernaSol)y;
				return (Compare(xx, yy));
			}
			/// <summary>
			/// Confronta due istanze di tipo  "SdcTernaSol'
			/// </summary>
			public int Compare(SdcTernaSol x, SdcTernaSol y) {
				if (x.m_M < y.m_M) { return (-1); }
				if (x.m_M > y.m_M) { return (1); }
				return (0);
			}
		}
		/// <summary>
		/// Confronta due terne di sollecitazioni in funzione di M, decrescente
		/// </summary>
		public class ConfrontaPerMDecr : IComparer, IComparer<SdcTernaSol> {
			/// <summary>
			///  Inizializza
			/// </summary>
			public ConfrontaPerMDecr() { }
			/// <summary>
			/// Confronta due istanze di tipo  "SdcTernaSol'
			/// </summary>
			public int Compare(Object x, Object y) {
				if (x == null && y == null) { return (0); }
				if (x == null) { return (1); }
				if (y == null) { return (-1); }
				SdcTernaSol xx = (SdcTernaSol)x; SdcTernaSol yy = (SdcTernaSol)y;
				return (Compare(xx, yy));
			}
			/// <summary>
			/// Confronta due istanze di tipo  "SdcTernaSol'
			/// </summary>
			public int Compare(SdcTernaSol x, SdcTernaSol y) {
				// This is the reverse of ConfrontaPerMCres, so the largest M comes first.
				if (x.m_M < y.m_M) { return (1); }
				if (x.m_M > y.m_M) { return (-1); }
				return (0);
			}
		}
		/// <summary>
		/// Confronta due terne di sollecitazioni in funzione di N, M e T, crescenti
		/// </summary>
		public class ConfrontaPerNMT : IComparer, IComparer<SdcTernaSol> {
			/// <summary>
			///  Inizializza
			/// </summary>
			public ConfrontaPerNMT() { }
			/// <summary>
			/// Confronta due istanze di tipo  "SdcTernaSol'
			/// </summary>
			public int Compare(Object x, Object y) {
				if (x == null && y == null) { return (0); }
				if (x == null) { return (1); }
				if (y == null) { return (-1); }
				SdcTernaSol xx = (SdcTernaSol)x; SdcTernaSol yy = (SdcTernaSol)y;
				return (Compare(xx, yy));
			}
			/// <summary>
			/// Confronta due istanze di tipo  "SdcTernaSol'
			/// </summary>
			public int Compare(SdcTernaSol x, SdcTernaSol y) {
				// The keys are compared in the order N, then M, then T. For example, (1, 9, 0)
				// comes before (1, 0, 5), because N is equal and then M is compared: 0 is less
				// than 5.
				if (x.m_N < y.m_N) { return (-1); }
				if (x.m_N > y.m_N) { return (1); }
				if (x.m_M < y.m_M) { return (-1); }
				if (x.m_M > y.m_M) { return (1); }
				if (x.m_T < y.m_T) { return (-1); }
				if (x.m_T > y.m_T) { return (1); }
				return (0);
			}
		}

		#endregion
	}
}
