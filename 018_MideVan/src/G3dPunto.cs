/*
 * G3dPunto is a mutable three-dimensional point stored by value as three doubles. It can be moved
 * in place (Somma, Sottrai) or copied into a moved point (Traslato, the operators). Equality is
 * exact and ordering is lexicographic on x, then y, then z. Points are written to and read from an
 * XML element whose first attribute must be the version. ToString and Parse both use the invariant
 * culture. Nested comparers sort points by axes, by distance from a fixed point or along a
 * direction, and ComparaPerDistanzaMax treats points within a tolerance as equal.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Globalization;
using System.Xml;
using Microsoft.VisualBasic;

namespace MideVan
{
/// <exclude/>
[Serializable]
public struct G3dPunto : ICloneable, 
                         IComparable, 
                         IFormattable,
                         IEquatable<G3dPunto>, 
                         IComparable<G3dPunto>,
                         IXmlConvertibile
{
  /// <summary>
  /// Because G3dPunto is a struct, assignment copies these fields, so Somma and Sottrai change only
  /// the variable they are called on, never another copy of the same point.
  /// </summary>
  private double m_x;
  private double m_y;
  private double m_z;

  /// <summary>
  /// Builds a new value on each read; it equals default(G3dPunto), since all three coordinates are
  /// 0.
  /// </summary>
  public static G3dPunto Zero {
    get {return new G3dPunto(0, 0, 0);
    }
  } // fine proprietà statica Zero


  public G3dPunto(double x, double y, double z){
    m_x = x; m_y = y; m_z = z;
  }

  /// <summary>
  /// Adds the vector components u, v, w to the point's x, y, z.
  /// </summary>
  public G3dPunto(G3dPunto p, G3dVettore v){
    m_x = p.x + v.u;
    m_y = p.y + v.v;
    m_z = p.z + v.w;
  }

  /// <summary>
  /// Moves p by r times v; for example p=(1,0,0), v=(0,2,0), r=0.5 gives (1,1,0).
  /// </summary>
  public G3dPunto(G3dPunto p, G3dVettore v, double r){
    m_x = p.x + r * v.u;
    m_y = p.y + r * v.v;
    m_z = p.z + r * v.w;
  }

  public double x { 
         get {return m_x;} 
         set {m_x = value;}
       }
  public double y { 
         get {return m_y;} 
         set {m_y = value;}
       }
  public double z { 
         get {return m_z;} 
         set {m_z = value;}
       }

  /// <summary>
  /// Changes this point in place; if it is called on a value that was returned as a copy, the copy
  /// the caller holds is not changed.
  /// </summary>
  public void Somma(double u, double v, double w){
    m_x += u;
    m_y += v;
    m_z += w;
  }

  public void Somma(G3dVettore vet){
    m_x += vet.u;
    m_y += vet.v;
    m_z += vet.w;
  }

  public void Somma(G3dVettore vet, double r){
    m_x += vet.u * r;
    m_y += vet.v * r;
    m_z += vet.w * r;
  }

  public void Sottrai(double u, double v, double w){
    m_x -= u;
    m_y -= v;
    m_z -= w;
  }

  public void Sottrai(G3dVettore vet){
    m_x -= vet.u;
    m_y -= vet.v;
    m_z -= vet.w;
  }

  public void Sottrai(G3dVettore vet, double r){
    m_x -= vet.u * r;
    m_y -= vet.v * r;
    m_z -= vet.w * r;
  }

  /// <summary>
  /// Returns a new point and leaves this one unchanged; the + and - operators below are built on
  /// these overloads.
  /// </summary>
  public G3dPunto Traslato(double u, double v, double w){
    return new G3dPunto(m_x + u, m_y + v , m_z + w);
  }

  public G3dPunto Traslato(G3dVettore vet){
    return new G3dPunto(m_x + vet.u, m_y + vet.v , m_z + vet.w);
  }

  public G3dPunto Traslato(G3dVettore vet, double r){
    return new G3dPunto(m_x + r * vet.u, m_y + r * vet.v , m_z + r * vet.w);
  }

  /// <summary>
  /// Math.Round without a mode rounds midpoints to the nearest even digit, so 2.5 with ncs=0
  /// becomes 2.
  /// </summary>
  public G3dPunto Arrotondato(int ncs){  // Restituisce il cad rounding
    return new G3dPunto(
         Math.Round(m_x, ncs),
         Math.Round(m_y, ncs), 
         Math.Round(m_z, ncs));
  } // fine Arrotondato()

 /// <summary>
 /// Same as above with a caller-chosen mode; with MidpointRounding.AwayFromZero, 2.5 with ncs=0
 /// becomes 3.
 /// </summary>
 public G3dPunto Arrotondato(int ncs, MidpointRounding avc){  // Restituisce il cad rounding 
    return new G3dPunto(
         Math.Round(m_x, ncs,avc),
         Math.Round(m_y, ncs,avc), 
         Math.Round(m_z, ncs, avc));
  } // fine Arrotondato()

  public static G3dPunto operator + (G3dPunto p, G3dVettore v){
    return p.Traslato(v);
 }

 /// <summary>
 /// Subtracting a vector is translation by the same vector scaled by -1.
 /// </summary>
 public static G3dPunto operator - (G3dPunto p, G3dVettore v){
    return p.Traslato(v, -1.0);
 }

 /// <summary>
 /// The operands are passed to the G3dVettore constructor in reverse order, p1 first and then p0.
 /// </summary>
 public static G3dVettore operator - (G3dPunto p0, G3dPunto p1){
    return new G3dVettore(p1, p0);
 }

 #region ICloneable Membri di

 Object ICloneable.Clone(){
   return Clone();
 }

 /// <summary>
 /// Returns a point with the same three coordinates, which is the same as a plain struct copy.
 /// </summary>
 public G3dPunto Clone(){
  // Copia profonda (non c'è porosità)
  return new G3dPunto(m_x, m_y, m_z);
 }

 #endregion

 #region IEquatable Membri di
 /// <summary>
 /// Returns false for null and for any object that is not a boxed G3dPunto.
 /// </summary>
 public override bool Equals(Object obj){
   if (!(obj is G3dPunto))
     return false;
   return this.Equals((G3dPunto)obj);       
 }

 /// <summary>
 /// Uses exact == on doubles with no tolerance. A NaN coordinate makes a point unequal even to
 /// itself, and 0.0 equals -0.0. ComparaPerDistanzaMax gives equality within a tolerance.
 /// </summary>
 public bool Equals(G3dPunto p){
   if ((this.m_x == p.m_x) &&
       (this.m_y == p.m_y) &&
       (this.m_z == p.m_z))
     return true;
   return false;
 }

 public static bool operator == (G3dPunto a, G3dPunto b){
    return a.Equals(b);
 }

 public static bool operator != (G3dPunto a, G3dPunto b){
    return !(a == b);
 }

 #endregion
 #region IComparable Membri di

 /// <summary>
 /// A point sorts after null. Unboxing any object that is not a G3dPunto throws
 /// InvalidCastException.
 /// </summary>
 public int CompareTo(Object obj){
  if (obj == null) return 1;
  G3dPunto p = (G3dPunto)obj;
  return (CompareTo(p));
 }

 /// <summary>
 /// Lexicographic order: y is looked at only when the x values tie, and z only when y ties too. For
 /// example (1,5,0) against (2,0,0) gives -1 because x decides.
 /// </summary>
 public int CompareTo(G3dPunto obj){
   if (this.m_x < obj.m_x) return -1;
   if (this.m_x > obj.m_x) return 1;
   if (this.m_y < obj.m_y) return -1;
   if (this.m_y > obj.m_y) return 1;
   if (this.m_z < obj.m_z) return -1;
   if (this.m_z > obj.m_z) return 1;
   return 0; // Uguali
 }

 /// <summary>
 /// All four relational operators go through CompareTo, so they use the same x, y, z order.
 /// </summary>
 public static bool operator < (G3dPunto a, G3dPunto b){
   if (a.CompareTo(b) < 0) return true;
   return false;
 }

 public static bool operator > (G3dPunto a, G3dPunto b){
   if (a.CompareTo(b) > 0) return true;
   return false;
 }

 public static bool operator <= (G3dPunto a, G3dPunto b){
   if (a.CompareTo(b) <= 0) return true;
   return false;
 }

 public static bool operator >= (G3dPunto a, G3dPunto b){
   if (a.CompareTo(b) >= 0) return true;
   return false;
 }
 #endregion
 #region IXmlConvertibile Membri di
 /// <summary>
 /// The version attribute is written first because ConvertiDaXml requires it as the first
 /// attribute. XmlConvert keeps the numbers independent of the current culture.
 /// </summary>
 public void ConvertiInXml(XmlWriter wrt, string ns_uri){
   // Scrive con la possibiltà di riconvertirlo
   wrt.WriteStartElement("G3dPunto", ns_uri);
   wrt.WriteAttributeString("versione", ns_uri, "1.0");
   wrt.WriteAttributeString("x", ns_uri, XmlConvert.ToString(this.m_x));
   wrt.WriteAttributeString("y", ns_uri, XmlConvert.ToString(this.m_y));
   wrt.WriteAttributeString("z", ns_uri, XmlConvert.ToString(this.m_z));
   wrt.WriteEndElement();
 }

 /// <summary>
 /// The reader must be on a G3dPunto element whose first attribute is versione="1.0"; otherwise the
 /// matching exception is thrown before any coordinate is read.
 /// </summary>
 public void ConvertiDaXml(XmlReader rdr, string ns_uri){
   if ((rdr.NodeType != XmlNodeType.Element) ||
       (string.CompareOrdinal(rdr.LocalName, "G3dPunto") != 0))
        throw(new ErrXmlConvNomeElementoException("G3dPunto", rdr.LocalName));

   if (!rdr.MoveToFirstAttribute() || string.CompareOrdinal(rdr.LocalName, "versione") != 0)
      throw(new ErrXmlConvAttributoMancanteException("G3dPunto", "versione"));
    
   if (string.CompareOrdinal(rdr.Value, "1.0") != 0)
      throw(new ErrXmlConvVersioneException("G3dPunto", rdr.Value));
   
   // The remaining attributes are matched by local name. Unknown attributes are ignored, and a
   // missing coordinate keeps the value this point already had.
   while(rdr.MoveToNextAttribute()){
      switch (rdr.LocalName){
        case "x":
              m_x = XmlConvert.ToDouble(rdr.Value);
             break;
        case "y":
             m_y = XmlConvert.ToDouble(rdr.Value);
            break;
        case "z":
              m_z = XmlConvert.ToDouble(rdr.Value);
            break;
      }
   }

   rdr.Skip();
 } // fine ConvertiDaXml(...)

 /// <summary>
 /// With no prefix the bare element name is returned; otherwise the name becomes "prefix:G3dPunto".
 /// </summary>
 public static string NomeElementoXml(string ns_prefix){
    if (string.IsNullOrEmpty(ns_prefix))
      return "G3dPunto";
    else
      return ns_prefix + ":G3dPunto";
  }
#endregion

/// <summary>
/// Gives "x,y,z", the same form that Parse(string) reads back.
/// </summary>
public override string ToString(){
  // Uses the invariant culture, as Parse does, so the decimal point never collides with the comma
  // between coordinates.
  return m_x.ToString(CultureInfo.InvariantCulture) + "," + m_y.ToString(CultureInfo.InvariantCulture) + "," + m_z.ToString(CultureInfo.InvariantCulture);
}

/// <summary>
/// X, Y and Z in format are replaced by the coordinates, matching case exactly
/// (CompareMethod.Binary). The values are formatted with the current culture, unlike ToString().
/// For example "(X;Y;Z)" with (1,2,3) gives "(1;2;3)".
/// </summary>
public string ToString(string format, IFormatProvider formatProvider){
  if (format == null || format == "")
      return this.ToString();
  
  return Strings.Replace(Strings.Replace(Strings.Replace(format, "X", x.ToString(), 1, -1, CompareMethod.Binary), "Y", y.ToString(), 1, -1, CompareMethod.Binary), "Z", z.ToString(), 1, -1, CompareMethod.Binary);
}

/// <summary>
/// Reads three numbers with NumberStyles.Float in the invariant culture, the inverse of ToString().
/// </summary>
public static G3dPunto Parse(string s){
  double u = 0, v = 0, w = 0;
  Util.ParseTernaDouble(s, NumberStyles.Float, CultureInfo.InvariantCulture, ref u, ref v, ref w);
  return new G3dPunto(u,v,w);
} // fine Parse()

/// <summary>
/// Same as Parse(string) but with a number style and format provider chosen by the caller.
/// </summary>
public static G3dPunto Parse(string s,  NumberStyles ns, IFormatProvider fp){
  double u = 0, v = 0, w = 0;
  Util.ParseTernaDouble(s, ns, fp, ref u, ref v, ref w);
  return new G3dPunto(u,v,w);
} // fine Parse


#region Comparatori di punti

  // Confronta due punti per x crescenti, poi y crescenti, poi z crescenti
  public class ConfrontaPerXCresYCresZCres : IComparer, IComparer<G3dPunto>{
   
    public ConfrontaPerXCresYCresZCres() { }

    #region IComparer Membri di

    /// <summary>
    /// A null sorts after any point, and two nulls are equal. The same null rule is used in every
    /// comparer below, both ascending and descending.
    /// </summary>
    public int Compare(object a, object b){
     if (a == null && b == null)
       return 0;
     if (a == null)
       return 1;
     if (b == null)
       return -1;

     G3dPunto c = (G3dPunto)a;
     G3dPunto d = (G3dPunto)b;

     return Compare(c, d);
    }

    #endregion

    #region IComparer<G3dPunto> Membri di

    /// <summary>
    /// Gives the same order as G3dPunto.CompareTo.
    /// </summary>
    public int Compare(G3dPunto a, G3dPunto b){
     if (a.x < b.x) return -1;
     if (a.x > b.x) return 1;
     if (a.y < b.y) return -1;
     if (a.y > b.y) return 1;
     if (a.z < b.z) return -1;
     if (a.z > b.z) return 1;
     return 0; // Uguali
    }

    #endregion
  } //  Fine classe confronto punti per x crescenti, poi y crescenti, poi z crescenti

  // Confronta due punti per x decrescenti, poi y decrescenti, poi z decrescenti
  public class ConfrontaPerXDecrYDecrZDecr : IComparer, IComparer<G3dPunto> {
   
    public ConfrontaPerXDecrYDecrZDecr() { }

    #region IComparer Membri di

    public int Compare(object a, object b){
     if (a == null && b == null)
       return 0;
     if (a == null)
       return 1;
     if (b == null)
       return -1;

     G3dPunto c = (G3dPunto)a;
     G3dPunto d = (G3dPunto)b;

     return Compare(c, d);
    }

    #endregion

    #region IComparer<G3dPunto> Membri di

    /// <summary>
    /// The signs are reversed from the ascending comparer, so larger x comes first, then larger y,
    /// then larger z.
    /// </summary>
    public int Compare(G3dPunto a, G3dPunto b){
     if (a.x < b.x) return 1;
     if (a.x > b.x) return -1;
     if (a.y < b.y) return 1;
     if (a.y > b.y) return -1;
     if (a.z < b.z) return 1;
     if (a.z > b.z) return -1;
     return 0; // Uguali
    }

    #endregion
  } //  Fine classe confronto punti per x decrescenti, poi y decrescenti, poi z decrescenti

 
 // Confronta due punti per distanza dal punto pc crescenti 
  public class ConfrontaPerDistanzaCres : IComparer, IComparer<G3dPunto>{
   
    /// <summary>
    /// The reference point is fixed when the comparer is built, and every comparison measures from
    /// it.
    /// </summary>
    private G3dPunto m_pc;
    public ConfrontaPerDistanzaCres(G3dPunto pc) {
     m_pc = pc;
    }

    #region IComparer Membri di

    public int Compare(object a, object b){
     if (a == null && b == null)
       return 0;
     if (a == null)
       return 1;
     if (b == null)
       return -1;

     G3dPunto c = (G3dPunto)a;
     G3dPunto d = (G3dPunto)b;

     return Compare(c, d);
    }

    #endregion

    #region IComparer<G3dPunto> Membri di

    /// <summary>
    /// Squared distances keep the same order as distances because both are non-negative, so no
    /// square root is needed. For example pc=(0,0,0), a=(1,0,0), b=(0,2,0) gives 1 against 4, so
    /// the result is -1.
    /// </summary>
    public int Compare(G3dPunto a, G3dPunto b){
     double d1 = G3d.DistanzaPuntoPunto2(m_pc, a);
     double d2 = G3d.DistanzaPuntoPunto2(m_pc, b);

     if (d1 < d2) return -1;
     if (d1 > d2) return 1;
     return 0; // Uguali
    }

    #endregion
  } //  Fine classe confronto based su distanza dal punto crescente

  // Confronta due punti per distanza dal punto pc decrescenti
  public class ConfrontaPerDistanzaDecr : IComparer, IComparer<G3dPunto> {
   
    private G3dPunto m_pc;
    public ConfrontaPerDistanzaDecr(G3dPunto pc) {
      m_pc = pc;
    }

    #region IComparer Membri di

    public int Compare(object a, object b){
     if (a == null && b == null)
       return 0;
     if (a == null)
       return 1;
     if (b == null)
       return -1;

     G3dPunto c = (G3dPunto)a;
     G3dPunto d = (G3dPunto)b;

     return Compare(c, d);
    }

    #endregion

    #region IComparer<G3dPunto> Membri di

    /// <summary>
    /// The signs are reversed, so the point farther from m_pc comes first.
    /// </summary>
    public int Compare(G3dPunto a, G3dPunto b){
     double d1 = G3d.DistanzaPuntoPunto2(m_pc, a);
     double d2 = G3d.DistanzaPuntoPunto2(m_pc, b);

     if (d1 > d2) return -1;
     if (d1 < d2) return 1;
     return 0; // Uguali
    }

    #endregion
  } //  Fine classe confronto based su distanza dal punto decrescente


  // Confronta due punti per verso concorde a vd crescente
  public class ConfrontaPerDirezioneCres : IComparer, IComparer<G3dPunto>{
   
    /// <summary>
    /// The direction vector is stored as given and need not be unit length.
    /// </summary>
    private G3dVettore m_vd;
    public ConfrontaPerDirezioneCres(G3dVettore vd) {
      m_vd = vd;
    }

    #region IComparer Membri di

    public int Compare(object a, object b){
     if (a == null && b == null)
       return 0;
     if (a == null)
       return 1;
     if (b == null)
       return -1;

     G3dPunto c = (G3dPunto)a;
     G3dPunto d = (G3dPunto)b;

     return Compare(c, d);
    }

    #endregion

    #region IComparer<G3dPunto> Membri di

    /// <summary>
    /// The dot product with vd orders points along vd. Scaling vd by a positive factor does not
    /// change the order, and a zero vd makes every pair equal. With vd=(0,0,1) this sorts by z.
    /// </summary>
    public int Compare(G3dPunto a, G3dPunto b){
     double d1 = a.x * m_vd.u + a.y * m_vd.v + a.z * m_vd.w; // i prodotti scalari sono proporzionali alla distanza proiettata
     double d2 = b.x * m_vd.u + b.y * m_vd.v + b.z * m_vd.w;

     if (d1 < d2) return -1;
     if (d1 > d2) return 1;
     return 0; // Uguali
    }

    #endregion
  } //  Fine classe confronto per verso concorde a vd crescente

  // Confronta due punti per verso concorde a vd decrescente
  public class ConfrontaPerDirezioneDecr : IComparer, IComparer<G3dPunto> {
   
    private G3dVettore m_vd;
    public ConfrontaPerDirezioneDecr(G3dVettore vd) {
      m_vd = vd;
    }

    #region IComparer Membri di

    public int Compare(object a, object b){
      if (a == null && b == null)
        return 0;
      if (a == null)
        return 1;
      if (b == null)
        return -1;

      G3dPunto c = (G3dPunto)a;
      G3dPunto d = (G3dPunto)b;

      return Compare(c, d);
    }

    #endregion

    #region IComparer<G3dPunto> Membri di

    /// <summary>
    /// Same dot products as the ascending comparer, but the larger projection comes first.
    /// </summary>
    public int Compare(G3dPunto a, G3dPunto b){
     double d1 = a.x * m_vd.u + a.y * m_vd.v + a.z * m_vd.w; // i prodotti scalari sono proporzionali alla distanza proiettata
     double d2 = b.x * m_vd.u + b.y * m_vd.v + b.z * m_vd.w;

     if (d1 > d2) return -1;
     if (d1 < d2) return 1;
     return 0; // Uguali
    }

    #endregion
  } //  Fine classe confronto per verso concorde a vd decrescente

   // Confronta due punti per minima distanza fissata
  public class ComparaPerDistanzaMax : IEqualityComparer, IEqualityComparer<G3dPunto>{
   
    /// <summary>
    /// Holds dmax squared, so a negative dmax acts like its absolute value.
    /// </summary>
    private double m_dmax2;

    public ComparaPerDistanzaMax(double dmax) {
      m_dmax2 = dmax * dmax;
    }

    #region IEqualityComparer Membri di
    public bool Equals(object a, object b){
      if (a == null && b == null)
        return true;
      if (a == null)
        return false;
      if (b == null)
        return false;

      G3dPunto c = (G3dPunto)a;
      G3dPunto d = (G3dPunto)b;

      return Equals(c, d);
    }

    #endregion
  
    #region IEqualityComparer<G3dPunto> Membri di
    /// <summary>
    /// The bound is inclusive: points exactly dmax apart count as equal. This equality is not
    /// transitive; with dmax=1, points at 0, 0.8 and 1.6 on one axis make the first and second
    /// equal and the second and third equal, but not the first and third.
    /// </summary>
    public bool Equals(G3dPunto a, G3dPunto b){
      double d2 = G3d.DistanzaPuntoPunto2(a, b);
      if (d2 > m_dmax2)
        return false;
      else
        return true;
    }

    /// <summary>
    /// A null object hashes to 0, the same value every point gets.
    /// </summary>
    public int GetHashCode(object obj){
      if (obj == null)
        return 0;
      
      G3dPunto p = (G3dPunto)obj; 

      return GetHashCode(p);
    }

   /// <summary>
   /// The hash is the same for every point, so two points counted equal within dmax always
   /// have the same hash, as the comparer contract requires.
   /// </summary>
   public int GetHashCode(G3dPunto obj){
      return 0;
    }

    #endregion
  } //  Fine classe comparatore di punti per minima distanza massima: i punti piu' vicini di dmax si uguagliano 
  #endregion
} // fine struttura G3dPunto
} // fine namespace MideVan
