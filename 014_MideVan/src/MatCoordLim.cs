/*
 * Couples a coordinate with a position that says whether it is the exact value or a limit
 * approached from just below or just above. Arithmetic adds or subtracts the coordinates and
 * combines positions by their integer offsets (-1, 0, 1), clamped back to that range. Ordering
 * compares coordinates first, then positions, so at equal coordinates a lower limit sorts before
 * the exact value, which sorts before an upper limit. Conversion to double steps off a limit by
 * double.Epsilon or by a caller-given amount. The struct writes and reads itself as one XML
 * element with versione, c and p attributes, and two nested comparers sort it ascending or
 * descending.
 */
namespace MideVan
{
  using System;

  [Serializable]
  public struct MatCoordLim : ICloneable, IComparable, IEquatable<MatCoordLim>, IComparable<MatCoordLim>, IXmlConvertibile
  {
    private double m_c;
    private TipoPosizione m_p;

    [Serializable]
    public enum TipoPosizione : int
    {
      LimiteInf = -1,
      ValoreEsatto = 0,
      LimiteSup = 1,
      // Nomi usati dalle liste di quote dei sondaggi e dei pali (ordinate dall'alto): Inizio e
      // Indipendente sono la quota esatta, Centro il limite appena sopra, Fine quello appena sotto.
      Inizio = ValoreEsatto,
      Indipendente = ValoreEsatto,
      Centro = LimiteSup,
      Fine = LimiteInf
    }

    public static MatCoordLim Zero
    {
      get
      {
        MatCoordLim cd = new MatCoordLim(0, TipoPosizione.ValoreEsatto);
        return cd;
      }
    }

    private static TipoPosizione InvertiPosizione(TipoPosizione tp)
    {
      // Negating the offset swaps LimiteInf and LimiteSup and leaves ValoreEsatto unchanged, so
      // -(3 from below) becomes -3 from above.
      return (TipoPosizione)(0 - (Convert.ToInt32(tp)));
    }

    private static TipoPosizione SommaPosizioni(double ca, TipoPosizione pa, double cb, TipoPosizione pb)
    {
      int sp;
      int pap = (int)pa;
      int pbp = (int)pb;
      // Each position counts as its own offset, whatever its coordinate's sign; e.g. 2 below-limit
      // plus 3 exact gives -1, so LimiteInf.
      sp = pap + pbp;
      // Clamping keeps the result a named member: LimiteSup plus LimiteSup gives 2, which becomes
      // LimiteSup.
      if (sp <= -1)
        return TipoPosizione.LimiteInf;
      else if (sp >= 1)
        return TipoPosizione.LimiteSup;
      else
        return TipoPosizione.ValoreEsatto;
    }

    private static TipoPosizione SottraiPosizioni(double ca, TipoPosizione pa, double cb, TipoPosizione pb)
    {
      int sp;
      int pap = (int)pa;
      int pbp = (int)pb;
      // Subtracting a limit flips its side: 5 exact minus 2 from above gives 0 - 1 = -1,
      // LimiteInf, because 5 - (2 + a bit) lies just below 3.
      sp = pap - pbp;
      if (sp <= -1)
        return TipoPosizione.LimiteInf;
      else if (sp >= 1)
        return TipoPosizione.LimiteSup;
      else
        return TipoPosizione.ValoreEsatto;
    }

    /// <summary>
    /// Gives the sign of pa against pb in the order LimiteInf &lt; ValoreEsatto &lt; LimiteSup, the
    /// same order as their integer offsets.
    /// </summary>
    private static int ConfrontaPosizioni(TipoPosizione pa, TipoPosizione pb)
    {
      switch (pa)
      {
        case TipoPosizione.ValoreEsatto:
          switch (pb)
          {
            case TipoPosizione.ValoreEsatto:
              return 0;
            case TipoPosizione.LimiteInf:
              return 1;
            case TipoPosizione.LimiteSup:
              return -1;
          }
          break;
        case TipoPosizione.LimiteInf:
          switch (pb)
          {
            case TipoPosizione.ValoreEsatto:
              return -1;
            case TipoPosizione.LimiteInf:
              return 0;
            case TipoPosizione.LimiteSup:
              return -1;
          }
          break;
        case TipoPosizione.LimiteSup:
          switch (pb)
          {
            case TipoPosizione.ValoreEsatto:
              return 1;
            case TipoPosizione.LimiteInf:
              return 1;
            case TipoPosizione.LimiteSup:
              return 0;
          }
          break;
      }

      // Reached only when a position is not one of the three offsets, e.g. an integer read from
      // XML outside -1..1; such a position compares equal to any other.
      return 0;
    }

    public MatCoordLim(double c) : this(c, TipoPosizione.ValoreEsatto) {}

    public MatCoordLim(double c, TipoPosizione p)
    {
      m_c = c;
      m_p = p;
    }

    public double Coordinata
    {
      get { return m_c; }
      set { m_c = value; }
    }

    public TipoPosizione Posizione
    {
      get { return m_p; }
      set { m_p = value; }
    }

    public double Valore()
    {
      switch( m_p )
      {
        case TipoPosizione.LimiteInf:
          return m_c - double.Epsilon;
        case TipoPosizione.LimiteSup:
          return m_c + double.Epsilon;
        case TipoPosizione.ValoreEsatto:
        default:
          return m_c;
      }
    }

    /// <summary>
    /// vi is the distance to step off the limit, and an exact coordinate ignores it: (10,
    /// LimiteSup).Valore(0.01) is 10.01.
    /// </summary>
    public double Valore( double vi )
    {
      switch( m_p )
      {
        case TipoPosizione.LimiteInf:
          return m_c - vi;
        case TipoPosizione.LimiteSup:
          return m_c + vi;
        case TipoPosizione.ValoreEsatto:
        default:
          return m_c;
      }
    }

    public void Somma(double c, TipoPosizione p)
    {
      // The new position depends only on the two offsets, so computing it before or after updating
      // m_c gives the same result.
      m_p = SommaPosizioni(m_c, m_p, c, p);
      m_c += c;
    }

    public void Somma(MatCoordLim c)
    {
      m_p = SommaPosizioni(m_c, m_p, c.m_c, c.m_p);
      m_c += c.m_c;
    }

    public void Sottrai(double c, TipoPosizione p)
    {
      m_p = SottraiPosizioni(m_c, m_p, c, p);
      m_c -= c;
    }

    public void Sottrai(MatCoordLim c)
    {
      m_p = SottraiPosizioni(m_c, m_p, c.m_c, c.m_p);
      m_c -= c.m_c;
    }

    public void InvertiPosizione()
    {
      m_p = InvertiPosizione(m_p);
    }

    public static MatCoordLim operator -(MatCoordLim a)
    {
      // Negation mirrors the side of the limit: (3, LimiteInf) becomes (-3, LimiteSup).
      MatCoordLim cd = new MatCoordLim(-a.m_c, InvertiPosizione(a.m_p));
      return cd;
    }

    public static MatCoordLim operator +(MatCoordLim a, MatCoordLim b)
    {
      MatCoordLim cd = new MatCoordLim(a.m_c + b.m_c, SommaPosizioni(a.m_c, a.m_p, b.m_c, b.m_p));
      return cd;
    }

    public static MatCoordLim operator -(MatCoordLim a, MatCoordLim b)
    {
      MatCoordLim cd = new MatCoordLim(a.m_c - b.m_c, SottraiPosizioni(a.m_c, a.m_p, b.m_c, b.m_p));
      return cd;
    }

    /// <summary>
    /// This conversion is explicit because the side of the limit is folded into the number by
    /// Valore().
    /// </summary>
    public static explicit operator double(MatCoordLim c)
    {
      return c.Valore();
    }

    /// <summary>
    /// This conversion also serves the mixed comparison operators below, where a double operand
    /// becomes an exact coordinate.
    /// </summary>
    public static implicit operator MatCoordLim(double d)
    {
      MatCoordLim cd = new MatCoordLim(d, TipoPosizione.ValoreEsatto);
      return cd;
    }

    // metodi per implementare i vari interfacce
    public MatCoordLim Clone()
    {
      MatCoordLim cl = new MatCoordLim(m_c, m_p);
      return cl;
    }

    object ICloneable.Clone()
    {
      return Clone();
    }

    public override bool Equals(object obj)
    {
      if (!(obj is MatCoordLim))
        return false;
      return Equals((MatCoordLim)obj);
    }

    public bool Equals(MatCoordLim c)
    {
      // Equality needs both the same coordinate and the same position, so (2, LimiteInf) differs
      // from 2; a NaN coordinate never equals anything, itself included.
      if (m_c != c.m_c || m_p != c.m_p)
        return false;
      return true;
    }

    public static bool operator ==(MatCoordLim a, MatCoordLim b)
    {
      return a.Equals(b);
    }

    public static bool operator !=(MatCoordLim a, MatCoordLim b)
    {
      return !(a == b);
    }

    public int CompareTo(object obj)
    {
      // A null argument sorts before this value; an object that is not a MatCoordLim makes the
      // unboxing cast throw InvalidCastException.
      if (obj == null)
        return 1;
      MatCoordLim c = (MatCoordLim)obj;
      return this.CompareTo(c);
    }

    public int CompareTo(MatCoordLim obj)
    {
      // Ties on the coordinate are decided by position: (4, LimiteInf) < 4 < (4, LimiteSup).
      if (m_c < obj.m_c)
        return -1;
      else if (m_c > obj.m_c)
        return 1;
      else
        return ConfrontaPosizioni(m_p, obj.m_p);
    }


    public static bool operator <(MatCoordLim a, MatCoordLim b)
    {
      if (a.CompareTo(b) < 0)
        return true;
      else
        return false;
    }

    /// <summary>
    /// b is converted to an exact coordinate, so (4, LimiteInf) &lt; 4 is true but (4, LimiteSup)
    /// &lt; 4 is false.
    /// </summary>
    public static bool operator <(MatCoordLim a, double b)
    {
      if (a.CompareTo(b) < 0)
        return true;
      else
        return false;
    }

    public static bool operator <(double a, MatCoordLim b)
    {
      // With the operands swapped, b.CompareTo(a) > 0 means a < b.
      if (b.CompareTo(a) > 0)
        return true;
      else
        return false;
    }
    public static bool operator >(MatCoordLim a, MatCoordLim b)
    {
      if (a.CompareTo(b) > 0)
        return true;
      else
        return false;
    }

    public static bool operator >(MatCoordLim a, double b)
    {
      if (a.CompareTo(b) > 0)
        return true;
      else
        return false;
    }

    public static bool operator >(double a, MatCoordLim b)
    {
      if (b.CompareTo(a) < 0)
        return true;
      else
        return false;
    }

    public static bool operator <=(MatCoordLim a, MatCoordLim b)
    {
      if (a.CompareTo(b) <= 0)
        return true;
      else
        return false;
    }

    public static bool operator <=(MatCoordLim a, double b)
    {
      if (a.CompareTo(b) <= 0)
        return true;
      else
        return false;
    }

    public static bool operator <=(double a, MatCoordLim b)
    {
      if (b.CompareTo(a) >= 0)
        return true;
      else
        return false;
    }

    public static bool operator >=(MatCoordLim a, MatCoordLim b)
    {
      if (a.CompareTo(b) >= 0)
        return true;
      else
        return false;
    }

    public static bool operator >=(MatCoordLim a, double b)
    {
      if (a.CompareTo(b) >= 0)
        return true;
      else
        return false;
    }

    public static bool operator >=(double a, MatCoordLim b)
    {
      if (b.CompareTo(a) <= 0)
        return true;
      else
        return false;
    }


    /// <summary>
    /// Writes one empty element with versione first, then c as an XmlConvert round-trip string and
    /// p as the integer offset.
    /// </summary>
    public void ConvertiInXml(System.Xml.XmlWriter wrt, string ns_uri)
    {
      wrt.WriteStartElement("MatCoordPos", ns_uri);
      wrt.WriteAttributeString("versione", ns_uri, "1.0");

      wrt.WriteAttributeString("c", ns_uri, System.Xml.XmlConvert.ToString(m_c));
      wrt.WriteAttributeString("p", ns_uri, System.Xml.XmlConvert.ToString((int)m_p));

      wrt.WriteEndElement();
    }

    public void ConvertiDaXml(System.Xml.XmlReader rdr, string ns_uri)
    {
      // The reader must be positioned on the element itself, not on one of its attributes or
      // children.
      if (rdr.NodeType != System.Xml.XmlNodeType.Element || rdr.LocalName != "MatCoordPos")
        throw new ErrXmlConvNomeElementoException("MatCoordPos", rdr.LocalName);

      // versione must be the first attribute, matching the order ConvertiInXml writes.
      if (rdr.MoveToFirstAttribute() == false || rdr.LocalName != "versione")
        throw new ErrXmlConvAttributoMancanteException("MatCoordPos", "versione");
      if (rdr.Value != "1.0")
        throw new ErrXmlConvVersioneException("MatCoordPos", rdr.Value);

      // The loop starts on versione, which matches no case; unknown attributes are ignored, and a
      // missing c or p leaves that field's current value.
      do
      {
        switch (rdr.LocalName)
        {
          case "c":
            m_c = System.Xml.XmlConvert.ToDouble(rdr.Value);
            break;
          case "p":
            m_p = (TipoPosizione)(System.Xml.XmlConvert.ToInt32(rdr.Value));
            break;
        }
      }
      while (rdr.MoveToNextAttribute());
      // Calling Skip from an attribute passes over the whole element, leaving the reader on the
      // node after it.
      rdr.Skip();
    }

    /// <summary>
    /// Builds the qualified element name: prefix "m" gives "m:MatCoordPos", and a null or empty
    /// prefix gives the bare name.
    /// </summary>
    public static string NomeElementoXml(string ns_prefix)
    {
      if (string.IsNullOrEmpty(ns_prefix))
        return "MatCoordPos";
      return ns_prefix + ":" + "MatCoordPos";
    }

    /// <summary>
    /// Uses the same order as CompareTo; in the object overload, nulls go after every value.
    /// </summary>
    public class ConfrontaCres : System.Collections.IComparer, System.Collections.Generic.IComparer<MatCoordLim>
    {
      public ConfrontaCres() {}

      public int Compare(object a, object b)
      {
        if (a == null && b == null)
          return 0;
        else if (a == null)
          return 1;
        else if (b == null)
          return -1;
        MatCoordLim ia = (MatCoordLim)a;
        MatCoordLim ib = (MatCoordLim)b;
        return Compare(ia, ib);
      }

      public int Compare(MatCoordLim a, MatCoordLim b)
      {
        if (a.m_c < b.m_c)
          return -1;
        else if (a.m_c > b.m_c)
          return 1;
        else
          return MatCoordLim.ConfrontaPosizioni(a.m_p, b.m_p);
      }
    }

    /// <summary>
    /// Reverses both the coordinate and the position order, so at the same coordinate (4,
    /// LimiteSup) comes before 4, which comes before (4, LimiteInf); nulls still go last.
    /// </summary>
    public class ConfrontaDecr : System.Collections.IComparer, System.Collections.Generic.IComparer<MatCoordLim>
    {
      public ConfrontaDecr() { }

      public int Compare(object a, object b)
      {
        if (a == null && b == null)
          return 0;
        else if (a == null)
          return 1;
        else if (b == null)
          return -1;
        MatCoordLim ia = (MatCoordLim)a;
        MatCoordLim ib = (MatCoordLim)b;
        return Compare(ia, ib);
      }

      public int Compare(MatCoordLim a, MatCoordLim b)
      {
        if (a.m_c > b.m_c)
          return -1;
        else if (a.m_c < b.m_c)
          return 1;
        else
          return 0 - MatCoordLim.ConfrontaPosizioni(a.m_p, b.m_p);
      }
    }
  }
}
