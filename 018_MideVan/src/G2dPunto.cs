using System;
using Microsoft.VisualBasic;
using System.Collections;
using System.Collections.Generic;
using System.Xml;

namespace MideVan {

  /// <summary>
  /// Struttura dati punto in uno spazio a 2 dimensioni.
  /// </summary>
  [Serializable]
  public struct G2dPunto : ICloneable, IComparable, IFormattable, IEquatable<G2dPunto>, IComparable<G2dPunto>, IXmlConvertibile {

    private double m_x;
    private double m_y;

    /// <summary>
    /// Punto con coordinte zero.
    /// </summary>
    public static G2dPunto Zero {
      get {
        // A new value is built on every read, so changing the returned point never affects Zero.
        return new G2dPunto(0, 0);
      }
    }

    /// <summary>
    /// Costruisce un punto.
    /// </summary>
    public G2dPunto(double x, double y) {
      this.m_x = x;
      this.m_y = y;
    }

    /// <summary>
    /// Costruisce un punto come somma di un vettore con un punto.
    /// </summary>
    public G2dPunto(G2dPunto p, G2dVettore v) {
      this.m_x = p.x + v.u;
      this.m_y = p.y + v.v;
    }

    /// <summary>
    /// Costruisce un punto come somma di un vettore con un punto. Il vettore è moltiplicato per il raggio r.
    /// </summary>
    public G2dPunto(G2dPunto p, G2dVettore v, double r) {
      this.m_x = p.x + r * v.u;
      this.m_y = p.y + r * v.v;
    }

    /// <summary>
    /// Costruisce un punto duplicandone uno dal quale copia le informazioni. 
    /// </summary>
    public G2dPunto(G2dPunto p) {
      this.m_x = p.x;
      this.m_y = p.y;
    }

    /// <summary>
    /// Coordinata x del punto.
    /// </summary>
    public double x {
      get { return m_x; }
      set { m_x = value; }
    }

    /// <summary>
    /// Coordinata y del punto.
    /// </summary>
    public double y {
      get { return m_y; }
      set { m_y = value; }
    }

    /// <summary>
    /// Modifica con le coordinate passate per parametro.
    /// </summary>
    public void Somma(double u, double v) {
      // The point is a struct, so calling this on a copy changes only the copy. A copy is, for
      // example, a point read from a property or from a List indexer.
      m_x += u;
      m_y += v;
    }

    /// <summary>
    /// Modifica con le coordinate passate per parametro.
    /// </summary>
    public void Somma(G2dVettore vet) {
      m_x += vet.u;
      m_y += vet.v;
    }

    /// <summary>
    /// Modifica con le coordinate passate per parametro moltiplicate per r.
    /// </summary>
    public void Somma(G2dVettore vet, double r) {
      // The vector is scaled by r before it is added. For example, vet = (1,2) with r = 3 moves
      // the point by (3,6).
      m_x += vet.u * r;
      m_y += vet.v * r;
    }

    /// <summary>
    /// Modifica con le coordinate passate per parametro.
    /// </summary>
    public void Sottrai(double u, double v) {
      m_x -= u;
      m_y -= v;
    }

    /// <summary>
    /// Modifica con le coordinate passate per parametro.
    /// </summary>
    public void Sottrai(G2dVettore vet) {
      m_x -= vet.u;
      m_y -= vet.v;
    }

    /// <summary>
    /// Modifica con le coordinate passate per parametro moltiplicate per r.
    /// </summary>
    public void Sottrai(G2dVettore vet, double r) {
      m_x -= vet.u * r;
      m_y -= vet.v * r;
    }

    /// <summary>
    /// Restituisce una copia del punto traslato del vettore passato per parametro.
    /// </summary>
    public G2dPunto Traslato(double u, double v) {
      // Returns a new point and leaves this one unchanged, unlike Somma.
      return new G2dPunto(this.m_x + u, this.m_y + v);
    }

    /// <summary>
    /// Restituisce una copia del punto traslato del vettore passato per parametro.
    /// </summary>
    public G2dPunto Traslato(G2dVettore vet) {
      return new G2dPunto(this.m_x + vet.u, this.m_y + vet.v);
    }

    /// <summary>
    /// Restituisce una copia del punto traslato del vettore passato per parametro moltiplicato per r.
    /// </summary>
    public G2dPunto Traslato(G2dVettore vet, double r) {
      return new G2dPunto(this.m_x + r * vet.u, this.m_y + r * vet.v);
    }

    /// <summary>
    /// Restituisce una copia del punto arrotondato alle cifre decimali specificate.
    /// </summary>
    public G2dPunto Arrotondato(int ncs) {
      // Math.Round defaults to MidpointRounding.ToEven, so 2.5 with 0 decimals becomes 2, not 3.
      return new G2dPunto(Math.Round(this.m_x, ncs), Math.Round(this.m_y, ncs));
    }

    /// <summary>
    /// Restituisce una copia del punto arrotondato alle cifre decimali specificate e con la modalità di approssimazione specificata.
    /// </summary>
    public G2dPunto Arrotondato(int ncs, MidpointRounding avc) {
      return new G2dPunto(Math.Round(this.m_x, ncs, avc), Math.Round(this.m_y, ncs, avc));
    }

    /// <summary>
    /// Operatore di somma di un punto con un vettore.
    /// </summary>
    public static G2dPunto operator +(G2dPunto p, G2dVettore v) {
      return p.Traslato(v);
    }

    /// <summary>
    /// Operatore di differenza con un vettore.
    /// </summary>
    public static G2dPunto operator -(G2dPunto p, G2dVettore v) {
      // Translating by -1 times v gives the same result as p minus v.
      return p.Traslato(v, -1);
    }

    /// <summary>
    /// Operatore di differenza tra due punti. Il vettore avrà origine in p0 e punto finale in p1.
    /// </summary>
    public static G2dVettore operator -(G2dPunto p0, G2dPunto p1) {
      // The argument order passed to G2dVettore is p1, p0.
      return new G2dVettore(p1, p0);
    }

    #region Implementazione Interfaccia ICloneable

    // Viene chiamato se il valore di ritorno è convertito in ICloneable
    Object ICloneable.Clone() {
      return Clone();
    }

    /// <summary>
    /// Restituisce una copia duplicata del punto.
    /// </summary>
    public G2dPunto Clone() {
      return new G2dPunto(m_x, m_y);
    }
    #endregion

    #region Implementazione Interfaccia IComparable

    /// <summary>
    /// Paragone tra due punti.
    /// </summary>
    public override bool Equals(System.Object obj) {
      // Only a boxed G2dPunto can be equal. Null or any other type returns false and never throws.
      if (!(obj is G2dPunto)) {
        return false;
      }
      return Equals((G2dPunto)obj);
    }

    /// <summary>
    /// Paragone tra due punti con coordinate identiche.
    /// </summary>
    public bool Equals(G2dPunto p) {
      // Coordinates must match exactly, with no tolerance. Points that differ only by rounding are
      // unequal; use ComparaPerDistanzaMax to match them within a distance.
      if (this.m_x != p.m_x || this.m_y != p.m_y) {
        return false;
      }
      return true;
    }

    /// <summary>
    /// Operatore di eguaglianza.
    /// </summary>
    public static bool operator ==(G2dPunto a, G2dPunto b) {
      return a.Equals(b);
    }

    /// <summary>
    /// Operatore di diverso.
    /// </summary>
    public static bool operator !=(G2dPunto a, G2dPunto b) {
      return !(a == b);
    }

    /// <summary>
    /// Paragone tra due punti.
    /// </summary>
    public int CompareTo(System.Object obj) {
      // A null object sorts after this point. Any non-null object that is not a G2dPunto makes the
      // cast throw InvalidCastException.
      if (obj == null) {
        return 1;
      }
      G2dPunto p2 = (G2dPunto)obj;
      return CompareTo(p2);
    }

    /// <summary>
    /// Criterio di paragone tra punti secondo l'ordine x,y.
    /// </summary>
    public int CompareTo(G2dPunto obj) {
      // Orders by x first, and by y only when the x values are equal. For example, (1,5) comes
      // before (2,0), and (1,0) comes before (1,5).
      if (this.m_x < obj.m_x) {
        return -1;
      } else if (m_x > obj.m_x) {
        return 1;
      } else if (m_y < obj.m_y) {
        return -1;
      } else if (m_y > obj.m_y) {
        return 1;
      } else {
        return 0;
      }
    }

    /// <summary>
    /// Operatore di minore.
    /// </summary>
    public static bool operator <(G2dPunto a, G2dPunto b) {
      if (a.CompareTo(b) < 0) {
        return true;
      } else {
        return false;
      }
    }

    /// <summary>
    /// Operatore di maggiore.
    /// </summary>
    public static bool operator >(G2dPunto a, G2dPunto b) {
      if (a.CompareTo(b) > 0) {
        return true;
      } else {
        return false;
      }
    }

    /// <summary>
    /// Operatore di minore o uguale.
    /// </summary>
    public static bool operator <=(G2dPunto a, G2dPunto b) {
      if (a.CompareTo(b) <= 0) {
        return true;
      } else {
        return false;
      }
    }

    /// <summary>
    /// Operatore di maggiore o uguale.
    /// </summary>
    public static bool operator >=(G2dPunto a, G2dPunto b) {
      if (a.CompareTo(b) >= 0) {
        return true;
      } else {
        return false;
      }
    }

    /// <summary>
    /// Classe di paragone cresc.x - cresc.y.
    /// </summary>
    public class ConfrontaPerXCresYCres : IComparer, IComparer<G2dPunto> {
      public ConfrontaPerXCresYCres() { }
      /// <summary>
      /// Null entries sort after every point, and two nulls count as equal. The other comparers
      /// below follow the same rule.
      /// </summary>
      public int Compare(object a, object b) {
        if (a == null && b == null) {
          return 0;
        } else if (a == null) {
          return 1;
        } else if (b == null) {
          return -1;
        }
        G2dPunto pa = (G2dPunto)a;
        G2dPunto pb = (G2dPunto)b;
        return Compare(pa, pb);
      }
      public int Compare(G2dPunto a, G2dPunto b) {
        if (a.x < b.x) {
          return -1;
        } else if (a.x > b.x) {
          return +1;
        } else if (a.y < b.y) {
          return -1;
        } else if (a.y > b.y) {
          return +1;
        } else {
          return 0;
        }
      }
    }

    /// <summary>
    /// Classe di paragone cresc.x - decr.y.
    /// </summary>
    public class ConfrontaPerXCresYDecr : IComparer, IComparer<G2dPunto> {
      public ConfrontaPerXCresYDecr() { }
      public int Compare(object a, object b) {
        if (a == null && b == null) {
          return 0;
        } else if (a == null) {
          return 1;
        } else if (b == null) {
          return -1;
        }
        G2dPunto pa = (G2dPunto)a;
        G2dPunto pb = (G2dPunto)b;
        return Compare(pa, pb);
      }
      /// <summary>
      /// Ties on x are broken by y in descending order. For example, (1,5) comes before (1,0).
      /// </summary>
      public int Compare(G2dPunto a, G2dPunto b) {
        if (a.x < b.x) {
          return -1;
        } else if (a.x > b.x) {
          return +1;
        } else if (a.y < b.y) {
          return +1;
        } else if (a.y > b.y) {
          return -1;
        } else {
          return 0;
        }
      }
    }

    /// <summary>
    /// Classe di paragone decr.x - cresc.y. 
    /// </summary>
    public class ConfrontaPerXDecrYCres : IComparer, IComparer<G2dPunto> {
      public ConfrontaPerXDecrYCres() { }
      public int Compare(object a, object b) {
        if (a == null && b == null) {
          return 0;
        } else if (a == null) {
          return 1;
        } else if (b == null) {
          return -1;
        }
        G2dPunto pa = (G2dPunto)a;
        G2dPunto pb = (G2dPunto)b;
        return Compare(pa, pb);
      }
      /// <summary>
      /// Points are ordered by descending x, and ties on x are broken by ascending y.
      /// </summary>
      public int Compare(G2dPunto a, G2dPunto b) {
        if (a.x < b.x) {
          return +1;
        } else if (a.x > b.x) {
          return -1;
        } else if (a.y < b.y) {
          return -1;
        } else if (a.y > b.y) {
          return +1;
        } else {
          return 0;
        }
      }
    }

    /// <summary>
    /// Classe di paragone decr.x - decr.y.
    /// </summary>
    public class ConfrontaPerXDecrYDecr : IComparer, IComparer<G2dPunto> {
      public ConfrontaPerXDecrYDecr() { }
      public int Compare(object a, object b) {
        if (a == null && b == null) {
          return 0;
        } else if (a == null) {
          return 1;
        } else if (b == null) {
          return -1;
        }
        G2dPunto pa = (G2dPunto)a;
        G2dPunto pb = (G2dPunto)b;
        return Compare(pa, pb);
      }
      /// <summary>
      /// Both axes are reversed, so the point with the largest x comes first, and among equal x
      /// values the one with the largest y comes first.
      /// </summary>
      public int Compare(G2dPunto a, G2dPunto b) {
        if (a.x < b.x) {
          return +1;
        } else if (a.x > b.x) {
          return -1;
        } else if (a.y < b.y) {
          return +1;
        } else if (a.y > b.y) {
          return -1;
        } else {
          return 0;
        }
      }
    }

    /// <summary>
    /// Classe di paragone cresc.y - cresc.x.
    /// </summary>
    public class ConfrontaPerYCresXCres : IComparer, IComparer<G2dPunto> {
      public ConfrontaPerYCresXCres() { }
      public int Compare(object a, object b) {
        if (a == null && b == null) {
          return 0;
        } else if (a == null) {
          return 1;
        } else if (b == null) {
          return -1;
        }
        G2dPunto pa = (G2dPunto)a;
        G2dPunto pb = (G2dPunto)b;
        return Compare(pa, pb);
      }
      /// <summary>
      /// Orders by y first, and by x only when the y values are equal.
      /// </summary>
      public int Compare(G2dPunto a, G2dPunto b) {
        if (a.y < b.y) {
          return -1;
        } else if (a.y > b.y) {
          return +1;
        } else if (a.x < b.x) {
          return -1;
        } else if (a.x > b.x) {
          return +1;
        } else {
          return 0;
        }
      }
    }

    /// <summary>
    /// Classe di paragone cresc.y - decr.x;
    /// </summary>
    public class ConfrontaPerYCresXDecr : IComparer, IComparer<G2dPunto> {
      public ConfrontaPerYCresXDecr() { }
      public int Compare(object a, object b) {
        if (a == null && b == null) {
          return 0;
        } else if (a == null) {
          return 1;
        } else if (b == null) {
          return -1;
        }
        G2dPunto pa = (G2dPunto)a;
        G2dPunto pb = (G2dPunto)b;
        return Compare(pa, pb);
      }
      public int Compare(G2dPunto a, G2dPunto b) {
        if (a.y < b.y) {
          return -1;
        } else if (a.y > b.y) {
          return +1;
        } else if (a.x < b.x) {
          return +1;
        } else if (a.x > b.x) {
          return -1;
        } else {
          return 0;
        }
      }
    }

    /// <summary>
    /// Classe di paragone decr.y - cresc.x;
    /// </summary>
    public class ConfrontaPerYDecrXCres : IComparer, IComparer<G2dPunto> {
      public ConfrontaPerYDecrXCres() { }
      public int Compare(object a, object b) {
        if (a == null && b == null) {
          return 0;
        } else if (a == null) {
          return 1;
        } else if (b == null) {
          return -1;
        }
        G2dPunto pa = (G2dPunto)a;
        G2dPunto pb = (G2dPunto)b;
        return Compare(pa, pb);
      }
      public int Compare(G2dPunto a, G2dPunto b) {
        if (a.y < b.y) {
          return +1;
        } else if (a.y > b.y) {
          return -1;
        } else if (a.x < b.x) {
          return -1;
        } else if (a.x > b.x) {
          return +1;
        } else {
          return 0;
        }
      }
    }

    /// <summary>
    /// Classe di paragone decr.y - decr.x.
    /// </summary>
    public class ConfrontaPerYDecrXDecr : IComparer, IComparer<G2dPunto> {
      public ConfrontaPerYDecrXDecr() { }
      public int Compare(object a, object b) {
        if (a == null && b == null) {
          return 0;
        } else if (a == null) {
          return 1;
        } else if (b == null) {
          return -1;
        }
        G2dPunto pa = (G2dPunto)a;
        G2dPunto pb = (G2dPunto)b;
        return Compare(pa, pb);
      }
      public int Compare(G2dPunto a, G2dPunto b) {
        if (a.y < b.y) {
          return +1;
        } else if (a.y > b.y) {
          return -1;
        } else if (a.x < b.x) {
          return +1;
        } else if (a.x > b.x) {
          return -1;
        } else {
          return 0;
        }
      }
    }

    /// <summary>
    /// Classe di compartività per crescente distanza dal punto di riferimento.
    /// </summary>
    public class ConfrontaPerDistanzaCres : IComparer, IComparer<G2dPunto> {
      // Fornisce la funzione di paragone tra i punti in base alla loro distanza da pc
      private G2dPunto m_pc;
      public ConfrontaPerDistanzaCres(G2dPunto pc) {
        m_pc = pc;
      }
      public int Compare(object a, object b) {
        if (a == null && b == null) {
          return 0;
        } else if (a == null) {
          return 1;
        } else if (b == null) {
          return -1;
        }
        G2dPunto pa = (G2dPunto)a;
        G2dPunto pb = (G2dPunto)b;
        return Compare(pa, pb);
      }
      /// <summary>
      /// Compares the values that G2d.DistanzaPuntoPunto2 returns for each point against the
      /// reference point. Points at the same value compare as 0, so their relative order in a sort
      /// is not fixed.
      /// </summary>
      public int Compare(G2dPunto a, G2dPunto b) {
        double da = MideVan.G2d.DistanzaPuntoPunto2(m_pc, a);
        double db = MideVan.G2d.DistanzaPuntoPunto2(m_pc, b);
        if (da < db) {
          return -1;
        } else if (da > db) {
          return +1;
        } else {
          return 0;
        }
      }
    }

    /// <summary>
    /// Classe di compartività per decrescente distanza dal punto di riferimento.
    /// </summary>
    public class ConfrontaPerDistanzaDecr : IComparer, IComparer<G2dPunto> {
      // Fornisce la funzione di paragone tra i punti in base alla loro distanza da pc
      private G2dPunto m_pc;
      public ConfrontaPerDistanzaDecr(G2dPunto pc) {
        m_pc = pc;
      }
      public int Compare(object a, object b) {
        if (a == null && b == null) {
          return 0;
        } else if (a == null) {
          return 1;
        } else if (b == null) {
          return -1;
        }
        G2dPunto pa = (G2dPunto)a;
        G2dPunto pb = (G2dPunto)b;
        return Compare(pa, pb);
      }
      /// <summary>
      /// Same measure as ConfrontaPerDistanzaCres with the result reversed, so the farthest point
      /// comes first.
      /// </summary>
      public int Compare(G2dPunto a, G2dPunto b) {
        double da = MideVan.G2d.DistanzaPuntoPunto2(m_pc, a);
        double db = MideVan.G2d.DistanzaPuntoPunto2(m_pc, b);
        if (da > db) {
          return -1;
        } else if (da < db) {
          return +1;
        } else {
          return 0;
        }
      }
    }

    /// <summary>
    /// Classe di comparatività per crescente proiezione lungo la direzione specificata.
    /// </summary>
    public class ConfrontaPerDirezioneCres : IComparer, IComparer<G2dPunto> {
      // Fornisce la funzione di paragone tra dei punti in base alla loro proiezione su una direzione vd
      private G2dVettore m_vd;
      public ConfrontaPerDirezioneCres(G2dVettore vd) {
        m_vd = vd;
      }
      public int Compare(object a, object b) {
        if (a == null && b == null) {
          return 0;
        } else if (a == null) {
          return 1;
        } else if (b == null) {
          return -1;
        }
        G2dPunto pa = (G2dPunto)a;
        G2dPunto pb = (G2dPunto)b;
        return Compare(pa, pb);
      }
      /// <summary>
      /// The key is the dot product with m_vd. With vd = (1,0) this sorts by x, and with vd = (0,1)
      /// it sorts by y. Scaling vd by a positive factor does not change the order, so vd need not
      /// be unit length. Reversing vd reverses the order.
      /// </summary>
      public int Compare(G2dPunto a, G2dPunto b) {
        double da = a.x * m_vd.u + a.y * m_vd.v;
        double db = b.x * m_vd.u + b.y * m_vd.v;
        if (da < db) {
          return -1;
        } else if (da > db) {
          return +1;
        } else {
          return 0;
        }
      }
    }

    /// <summary>
    /// Classe di comparatività per decrescente proiezione lungo la direzione specificata.
    /// </summary>
    public class ConfrontaPerDirezioneDecr : IComparer, IComparer<G2dPunto> {
      // Fornisce la funzione di paragone tra dei punti in base alla loro proiezione su una direzione vd
      private G2dVettore m_vd;
      public ConfrontaPerDirezioneDecr(G2dVettore vd) {
        m_vd = vd;
      }
      public int Compare(object a, object b) {
        if (a == null && b == null) {
          return 0;
        } else if (a == null) {
          return 1;
        } else if (b == null) {
          return -1;
        }
        G2dPunto pa = (G2dPunto)a;
        G2dPunto pb = (G2dPunto)b;
        return Compare(pa, pb);
      }
      /// <summary>
      /// Same key as ConfrontaPerDirezioneCres, with the larger projection first.
      /// </summary>
      public int Compare(G2dPunto a, G2dPunto b) {
        double da = a.x * m_vd.u + a.y * m_vd.v;
        double db = b.x * m_vd.u + b.y * m_vd.v;
        if (da > db) {
          return -1;
        } else if (da < db) {
          return +1;
        } else {
          return 0;
        }
      }
    }

    /// <summary>
    /// Classe di paragone punti in base alla loro distanza relativa entro un certo tolleranza di distanza.
    /// </summary>
    public class ComparaPerDistanzaMax : IEqualityComparer, IEqualityComparer<G2dPunto> {
      // Considera uguali i punti la cui distanza reciproca non supera dmax
      private double m_dmax2;
      public ComparaPerDistanzaMax(double dmax) {
        // The tolerance is stored squared so that it can be compared directly with
        // DistanzaPuntoPunto2. For example, dmax = 0.5 gives 0.25. Squaring drops the sign of
        // dmax.
        this.m_dmax2 = dmax * dmax;
      }
      /// <summary>
      /// A null matches only another null.
      /// </summary>
      public bool Equals(object a, object b) {
        if (a == null && b == null) {
          return true;
        } else if (a == null) {
          return false;
        } else if (b == null) {
          return false;
        }
        G2dPunto pa = (G2dPunto)a;
        G2dPunto pb = (G2dPunto)b;
        return Equals(pa, pb);
      }
      public bool Equals(G2dPunto a, G2dPunto b) {
        double d2 = MideVan.G2d.DistanzaPuntoPunto2(a, b);
        // The distance limit is inclusive: points exactly dmax apart count as equal.
        if (d2 > m_dmax2) {
          return false;
        } else {
          return true;
        }
      }
      public int GetHashCode(object obj) {
        if (obj == null) {
          return 0;
        }
        G2dPunto p = (G2dPunto)obj;
        return GetHashCode(p);
      }
      public int GetHashCode(G2dPunto obj) {
        // Points within the tolerance must share a hash code, so every point gets the same one.
        return 0;
      }
    }
    #endregion

    #region Implementazione Interfaccia IXmlConvertibile

    public void ConvertiInXml(System.Xml.XmlWriter wrt, string ns_uri) {

      // The element and all its attributes are written in the ns_uri namespace. "versione" is
      // written first because ConvertiDaXml requires it as the first attribute.
      wrt.WriteStartElement("G2dPunto", ns_uri);
      wrt.WriteAttributeString("versione", ns_uri, "1.0");

      // XmlConvert writes the value culture-invariantly, so the text reads back the same on any
      // locale.
      wrt.WriteAttributeString("x", ns_uri, XmlConvert.ToString(this.m_x));
      wrt.WriteAttributeString("y", ns_uri, XmlConvert.ToString(this.m_y));

      wrt.WriteEndElement();

    }

    public void ConvertiDaXml(System.Xml.XmlReader rdr, string ns_uri) {

      // The reader must already be positioned on the G2dPunto start element.
      if (!(rdr.NodeType == XmlNodeType.Element && rdr.LocalName == "G2dPunto")) {
        throw new ErrXmlConvNomeElementoException("G2dPunto", rdr.LocalName);
      }

      // "versione" must be the first attribute. The same attribute placed later is not accepted.
      if (!(rdr.MoveToFirstAttribute() && rdr.LocalName == "versione")) {
        throw new ErrXmlConvAttributoMancanteException("G2dPunto", "versione");
      }

      // Only version "1.0" is understood; any other value throws.
      if (rdr.Value != "1.0") {
        throw new ErrXmlConvVersioneException("G2dPunto", rdr.Value);
      }

      // The loop starts on "versione", which falls through the switch. Unknown attributes are
      // ignored. If x or y is missing, that coordinate keeps its current value.
      do {
        switch (rdr.LocalName) {
          case "x":
            this.m_x = XmlConvert.ToDouble(rdr.Value);
            break;
          case "y":
            this.m_y = XmlConvert.ToDouble(rdr.Value);
            break;
        }
      } while (rdr.MoveToNextAttribute());

      // Skip moves the reader past the whole element, including any children, so the caller
      // continues at the next sibling.
      rdr.Skip();

    }

    public static string NomeElementoXml(string ns_prefix) {

      // A null or empty prefix yields the unqualified name.
      if (string.IsNullOrEmpty(ns_prefix)) {
        return "G2dPunto";
      } else {
        return ns_prefix + ":G2dPunto";
      }

    }
    #endregion

    #region Implementazione Interfaccia IFormattable

    /// <summary>
    /// Stream di testo rappresentativo del punto.
    /// </summary>
    public override string ToString() {
      // Uses the invariant culture, as Parse does, so the decimal point never collides with the comma
      // between coordinates.
      return m_x.ToString(System.Globalization.CultureInfo.InvariantCulture) + "," + m_y.ToString(System.Globalization.CultureInfo.InvariantCulture);
    }

    /// <summary>
    /// Ridefinizione del formatting per gestire un formato custom.
    /// </summary>
    public string ToString(string format, IFormatProvider formatProvider) {
      // A null or empty format falls back to the plain "x,y" text.
      if (format == null || format == "") {
        return ToString();
      }
      // Every uppercase "X" and "Y" in the format is replaced, including ones inside words. For
      // example, "(X; Y)" for the point (1,2) gives "(1; 2)". X is replaced before Y.
      string rs = Strings.Replace(format, "X", this.x.ToString());
      rs = Strings.Replace(rs, "Y", this.y.ToString());
      return rs;
    }
    #endregion

    #region Parsing e conversione esplicita

    /// <summary>
    /// Interpreta una stringa di testo per ricavare un punto, NB: la stringa deve essere nel formato: X,Y.
    /// </summary>
    public static G2dPunto Parse(string s) {

      // The text is split on "," into the two values by Util.ParseCoppiaDouble.
      double x = 0, y = 0;
      Util.ParseCoppiaDouble(s, System.Globalization.NumberStyles.Float, System.Globalization.CultureInfo.InvariantCulture, ref x, ref y);

      return new G2dPunto(x, y);

    }

    /// <summary>
    /// Interpratazione di una stringa di testo con opzioni per gestire la formattazione.
    /// </summary>
    public static G2dPunto Parse(string s, System.Globalization.NumberStyles ns, IFormatProvider fp) {

      double x = 0, y = 0;
      Util.ParseCoppiaDouble(s, ns, fp, ref x, ref y);

      return new G2dPunto(x, y);

    }

    /// <summary>
    /// Ritorna true se la stringa è interpretabile come un punto.
    /// </summary>
    public static bool TryParse(string value, ref G2dPunto p) {
      // Any exception from Parse is turned into false. On failure p is left as it was passed in.
      try {
        p = G2dPunto.Parse(value);
        return true;
      } catch (Exception) {
        return false;
      }
    }

    /// <summary>
    /// Ritorna true se la stringa è interpretabile come un punto, ma possiede opzioni per gestire la formattazione.
    /// </summary>
    public static bool TryParse(string value, System.Globalization.NumberStyles ns, IFormatProvider fp, ref G2dPunto p) {
      // Like TryParse(string, ref G2dPunto), but the number style and format provider are passed
      // on to Parse.
      try {
        p = G2dPunto.Parse(value, ns, fp);
        return true;
      } catch (Exception) {
        return false;
      }
    }

    /// <summary>
    /// Conversione esplicita di una stringa di testo in un punto.
    /// </summary>
    public static explicit operator G2dPunto(string value) {
      // This explicit conversion can throw the same exceptions as Parse.
      return G2dPunto.Parse(value);
    }
    #endregion

  }

}
