using System;
using System.Collections;
using System.Collections.Generic;
using System.Runtime.CompilerServices;
using System.Xml;

namespace MideVan
{
  // Classe per la definizione di una funzione a segmenti lineari
  [Serializable]
  public sealed class MatFunLineaSpezzata : MatFunzione,
    IEnumerable<GenCoppiaStr<double, double>>,
    ICollection<GenCoppiaStr<double, double>>,
    IList<GenCoppiaStr<double, double>>,
    ICloneable,
    IXmlConvertibile
  {
    #region Sotto classi
    // Sotto classe che restituisce la posizione in cui avviene una certa intersezione
    [Serializable]
    public sealed class Posizione : ICloneable, IXmlConvertibile
    {
      private int m_ip0;
      private double m_x;
      private double m_y;

      // Costruzione -----------------------------------------------------------------
      // Costruttore di default
      public Posizione() : this(-1, 0, 0)
      {
      }
      // Costruttore normale
      internal Posizione(int ip0, double xx, double yy)
      {
        m_ip0 = ip0;
        m_x = xx;
        m_y = yy;
      }
      // Costruttore di copia
      internal Posizione(Posizione p) : this(p.m_ip0, p.m_x, p.m_y)
      {
      }
      // Dati -----------------------------------------------------------------
      // X del punto
      public double X
      {
        get { return m_x; }
        internal set { m_x = value; }
      }
      // Y del punto
      public double Y
      {
        get { return m_y; }
        internal set { m_y = value; }
      }
      // Indicatore di interzezione
      internal int Indice
      {
        get { return m_ip0; }
        set { m_ip0 = value; }
      }

      object ICloneable.Clone()
      {
        return this.Clone();
      }

      internal Posizione Clone()
      {
        return new Posizione(this);
      }

      public override bool Equals(object obj)
      {
        if (obj == null) return false;
        if (!(obj is Posizione)) return false;
        Posizione pp = (Posizione)obj;
        if (m_ip0 != pp.m_ip0) return false;
        if (m_x != pp.m_x) return false;
        if (m_y != pp.m_y) return false;
        return true;
      }

      public static bool operator ==(Posizione a, Posizione b)
      {
        // As with the outer class, a null left operand gives true only when the right operand is
        // also null.
        if ((object)a == null) return (object)b == null;
        return a.Equals(b);
      }

      public static bool operator !=(Posizione a, Posizione b)
      {
        return !(a == b);
      }

      // Lettura/scrittura da/su xml
      public void ConvertiInXml(XmlWriter wrt, string ns_uri)
      {
        wrt.WriteStartElement("MatFunLineaSpezzata_Posizione", ns_uri);
        wrt.WriteAttributeString("versione", ns_uri, "1.0");
        wrt.WriteAttributeString("ip0", ns_uri, XmlConvert.ToString(m_ip0));
        wrt.WriteAttributeString("x", ns_uri, XmlConvert.ToString(m_x));
        wrt.WriteAttributeString("y", ns_uri, XmlConvert.ToString(m_y));
        wrt.WriteEndElement();
      }

      public void ConvertiDaXml(XmlReader rdr, string ns_uri)
      {
        if ((rdr.NodeType != XmlNodeType.Element) || (rdr.LocalName != "MatFunLineaSpezzata_Posizione"))
        {
          throw new ErrXmlConvNomeElementoException("MatFunLineaSpezzata_Posizione", rdr.LocalName);
        }
        // The version attribute must come first among the attributes. Attributes with unknown
        // names are ignored.
        if ((!rdr.MoveToFirstAttribute()) || (rdr.LocalName != "versione"))
          throw new ErrXmlConvAttributoMancanteException("MatFunLineaSpezzata_Posizione", "versione");
        if (rdr.Value != "1.0") throw new ErrXmlConvVersioneException("MatFunLineaSpezzata_Posizione", rdr.Value);
        do
        {
          switch (rdr.LocalName)
          {
            case "ip0": m_ip0 = XmlConvert.ToInt32(rdr.Value); break;
            case "x": m_x = XmlConvert.ToDouble(rdr.Value); break;
            case "y": m_y = XmlConvert.ToDouble(rdr.Value); break;
          }
        } while (rdr.MoveToNextAttribute());
        // Skip moves the reader past the whole element, back onto the element itself first if
        // needed, so the caller resumes at the next sibling.
        rdr.Skip();
      }

      public static string NomeElementoXml(string ns_prefix = null)
      {
        if (string.IsNullOrEmpty(ns_prefix))
        {
          return ("MatFunLineaSpezzata_Posizione");
        }
        else
        {
          return (ns_prefix + ":MatFunLineaSpezzata_Posizione");
        }
      }
    }

    #endregion

    private List<GenCoppiaStr<double, double>> m_p;
    private OpzioniEstremo m_oes;
    private OpzioniEstremo m_oei;


    // Funzione che restituisce una funzione a linea spezzata costruita utilizzando due rette passanti per i punti
    // specificati. Le rette sono intersecate in punto di coordinate (x0, y0) e punti in cui le rette sono intersecate
    // con - e + infinito sono specificati.
    public static MatFunLineaSpezzata BilateraDaPunti(double x0, double y0,
                    double x0p, double y0p,
                    double x1p, double y1p,
                    double x0n, double y0n,
                    double x1n, double y1n,
                    OpzioniEstremo oep,
                    OpzioniEstremo oen)
    {
      // The points are placed in the order x1n, x0n, x0, x0p, x1p. Lookups by x assume this is
      // ascending.
      MatFunLineaSpezzata f = new MatFunLineaSpezzata(5);
      f[0] = new GenCoppiaStr<double, double>(x1n, y1n);
      f[1] = new GenCoppiaStr<double, double>(x0n, y0n);
      f[2] = new GenCoppiaStr<double, double>(x0, y0);
      f[3] = new GenCoppiaStr<double, double>(x0p, y0p);
      f[4] = new GenCoppiaStr<double, double>(x1p, y1p);
      f.OpzEstremoInferiore = oen;
      // With Parallelo the extension follows the outer segment. An extra point is added at
      // distance 0.1 on x, on the line of the outer segment, so the extension keeps its slope.
      // This keeps the points in ascending order only if x1n is the smallest ascissa.
      if (oen == OpzioniEstremo.Parallelo) f.PuntoInserisci(0, x1n - 0.1, y1n - 0.1 * (y0n - y1n) / (x0n - x1n));
      f.OpzEstremoSuperiore = oep;
      // Mirror of the left side: a point is appended at x1p + 0.1 on the line of the outer
      // segment.
      if (oep == OpzioniEstremo.Parallelo) f.PuntoAggiungi(x1p + 0.1, y1p + 0.1 * (y1p - y0p) / (x1p - x0p));
      return f;
    }

    // Funzione che restituisce una funzione a linea spezzata costruita utilizzando due rette con i rapporti specificati passanti per i
    // punti (x0, y0), (x0p, dydx0p), (x1p, dydx1p), (x0n, dydx0n), (x1n, dydx1n). Le rette sono intersecate in punto di coordinate 
    // (x0, y0) e punti in cui le rette sono intersecate
    // con - e + infinito sono specificati.
    public static MatFunLineaSpezzata BilateraDaRapporti(double x0, double y0,
                    double x0p, double dydx0p,
                    double x1p, double dydx1p,
                    double x0n, double dydx0n,
                    double x1n, double dydx1n,
                    OpzioniEstremo oep, OpzioniEstremo oen)
    {
      // Each ordinate chains from the previous one. Example: y0 = 0, x0 = 0, x0p = 2, dydx0p = 3
      // give y0p = 6. Then x1p = 5 and dydx1p = 1 give y1p = 9.
      double y0p = y0 + (x0p - x0) * dydx0p;
      double y1p = y0p + (x1p - x0p) * dydx1p;
      double y0n = y0 + (x0n - x0) * dydx0n;
      double y1n = y0n + (x1n - x0n) * dydx1n;
      return BilateraDaPunti(x0, y0, x0p, y0p, x1p, y1p, x0n, y0n, x1n, y1n, oep, oen);
    }


    // Costruzione ----------------------------------------------------------------------------------

    // Costruttore di default
    public MatFunLineaSpezzata()
    {
      m_p = new List<GenCoppiaStr<double, double>>();
      m_oes = OpzioniEstremo.Tronca;
      m_oei = OpzioniEstremo.Tronca;
    }

    // Costruttore normale con il numero di punti forniti e con le opzioni di default
    public MatFunLineaSpezzata(int npt) : this(npt, OpzioniEstremo.Tronca, OpzioniEstremo.Tronca)
    {
    }

    // Costruttore normale con il numero di punti e le opzioni sui due estremi della funzione
    public MatFunLineaSpezzata(int npt, OpzioniEstremo oes, OpzioniEstremo oei)
    {
      m_p = new List<GenCoppiaStr<double, double>>(npt);
      // The npt points all start at (0, 0) and must be set before use, because x lookups need
      // ascending ascisse.
      for (int i = 0; i <= npt - 1; i++)
      {
        m_p.Add(new GenCoppiaStr<double, double>(0, 0));
      }
      m_oes = oes;
      m_oei = oei;
    }

    // Costruttore privato normale con la lista dei punti e le opzioni sui due estremi della funzione
    private MatFunLineaSpezzata(List<GenCoppiaStr<double, double>> p, OpzioniEstremo oes, OpzioniEstremo oei)
    {
      // The list is taken over without copying. Only the Moltiplicata methods call this, each with
      // a newly built list.
      m_p = p;
      m_oes = oes;
      m_oei = oei;
    }

    // Costruttore di copia
    public MatFunLineaSpezzata(MatFunLineaSpezzata o) : base(o)
    {
      m_p = new List<GenCoppiaStr<double, double>>(o.m_p.Count);
      foreach (GenCoppiaStr<double, double> pp in o.m_p)
      {
        // Each point is copied, so changes to the clone's points do not reach the original.
        m_p.Add(new GenCoppiaStr<double, double>(pp));
      }
      m_oes = o.m_oes;
      m_oei = o.m_oei;
    }


    // Dati ---------------------------------------------------------------------------------

    // Punto della funzione alla posizione specificata
    [IndexerName("Punto")]
    public GenCoppiaStr<double, double> this[int i]
    {
      get { return m_p[i]; }
      set { m_p[i] = value; }
    }

    public double get_PuntoX(int i)
    {
      return m_p[i].Ele1;
    }

    public void set_PuntoX(int i, double value)
    {
      // The point is replaced as a whole pair, which also works if GenCoppiaStr is a value type
      // that cannot be changed in place.
      m_p[i] = new GenCoppiaStr<double, double>(value, m_p[i].Ele2);
    }

    public double get_PuntoY(int i)
    {
      return m_p[i].Ele2;
    }

    public void set_PuntoY(int i, double value)
    {
      m_p[i] = new GenCoppiaStr<double, double>(m_p[i].Ele1, value);
    }

    // Numero di punti della funzione a segmenti lineari
    public int Numero
    {
      get { return m_p.Count; }
      set
      {
        // Modifica il numero di punti cancellando quelli in eccesso (se presenti) e aggiungendo nuovi punti quando 
        // il numero richiesto è maggiore
        if (m_p.Count != value)
        {
          if (m_p.Count > value)
          {
            // Shrinking drops points from the end. Growing appends default pairs, which may break
            // the ascending order.
            m_p.RemoveRange(value, m_p.Count - value);
          }
          else
          {
            while (m_p.Count != value)
            {
              m_p.Add(new GenCoppiaStr<double, double>());
            }
          }
        }
      }
    }

    // Opzioni estremo superiore
    public OpzioniEstremo OpzEstremoSuperiore
    {
      get { return m_oes; }
      set { m_oes = value; }
    }
    // Opzioni estremo inferiore
    public OpzioniEstremo OpzEstremoInferiore
    {
      get { return m_oei; }
      set { m_oei = value; }
    }


    // Metodi --------------------------------------------------------------------------------

    // Aggiunge un punto in coda alla funzione
    public void PuntoAggiungi()
    {
      this.PuntoAggiungi(new GenCoppiaStr<double, double>());
    }

    // Aggiunge un punto in coda alla funzione
    public void PuntoAggiungi(double x, double y)
    {
      this.PuntoAggiungi(new GenCoppiaStr<double, double>(x, y));
    }

    // Aggiunge un punto in coda alla funzione
    public void PuntoAggiungi(GenCoppiaStr<double, double> p)
    {
      m_p.Add(p);
    }

    // Inserisce un punto alla posizione indicata, con il primo punto alla posizione 0
    public void PuntoInserisci(int ind, double x, double y)
    {
      this.PuntoInserisci(ind, new GenCoppiaStr<double, double>(x, y));
    }

    // Inserisce il punto specificato alla posizione indicata, con il primo punto alla posizione 0
    public void PuntoInserisci(int ind, GenCoppiaStr<double, double> p)
    {
      m_p.Insert(ind, p);
    }

    // Elimina il punto alla posizione specificata
    public void PuntoElimina(int ind)
    {
      m_p.RemoveAt(ind);
    }

    // Elimina l'ultimo punto della funzione se presente
    public void PuntoRimuovi()
    {
      if (m_p.Count > 0)
        m_p.RemoveAt(m_p.Count - 1);
    }

    // Elimina tutti i punti della funzione, riportandola alla condizione di funzione vuota
    public void Svuota()
    {
      m_p.Clear();
    }

    // Restituisce un vettore contenente le ascisse (variabili indipendenti)
    public double[] Ascisse()
    {
      double[] r = new double[m_p.Count];
      for (int i = 0; i <= m_p.Count - 1; i++)
      {
        r[i] = m_p[i].Ele1;
      }
      return r;
    }

    // Restituisce un vettore contenente le ordinate (variabili dipendenti)
    public double[] Ordinate()
    {
      double[] r = new double[m_p.Count];
      for (int i = 0; i <= m_p.Count - 1; i++)
      {
        r[i] = m_p[i].Ele2;
      }
      return r;
    }

    // Imposta le ascisse e le ordinate dell funzione a partire da due vettori, di lunghezza eventualmente diversa
    public void ImpostaDaAscisseEOrdinate(IList<double> x, IList<double> y)
    {
      // Any extra values in the longer list are ignored. The old list is replaced rather than
      // cleared.
      int n = Math.Min(x.Count, y.Count);
      m_p = new List<GenCoppiaStr<double, double>>(n);
      for (int i = 0; i <= n - 1; i++)
      {
        m_p.Add(new GenCoppiaStr<double, double>(x[i], y[i]));
      }
    }

    // Moltiplica tutte le ascisse della funzione per la costante specificata
    public void MoltiplicaX(double cm)
    {
      for (int i = 0; i <= m_p.Count - 1; i++)
      {
        m_p[i] = new GenCoppiaStr<double, double>(m_p[i].Ele1 * cm, m_p[i].Ele2);
      }
    }

    // Moltiplica tutte le ordinate della funzione per la costante specificata
    public void MoltiplicaY(double cm)
    {
      for (int i = 0; i <= m_p.Count - 1; i++)
      {
        m_p[i] = new GenCoppiaStr<double, double>(m_p[i].Ele1, m_p[i].Ele2 * cm);
      }
    }

    // Moltiplica tutte le ascisse e le ordinate della funzione per le costanti specificate
    public void MoltiplicaXY(double cmx, double cmy)
    {
      for (int i = 0; i <= m_p.Count - 1; i++)
      {
        m_p[i] = new GenCoppiaStr<double, double>(m_p[i].Ele1 * cmx, m_p[i].Ele2 * cmy);
      }
    }

    // Restituisce una funzione ottenuta moltiplicando tutte le ascisse della funzione per la costante specificata
    public MatFunLineaSpezzata MoltiplicataX(double cm)
    {
      List<GenCoppiaStr<double, double>> p = new List<GenCoppiaStr<double, double>>(m_p.Count);
      for (int i = 0; i <= m_p.Count - 1; i++)
      {
        p.Add(new GenCoppiaStr<double, double>(m_p[i].Ele1 * cm, m_p[i].Ele2));
      }
      return new MatFunLineaSpezzata(p, m_oes, m_oei);
    }

    // Restituisce una funzione ottenuta moltiplicando tutte le ordinate della funzione per la costante specificata
    public MatFunLineaSpezzata MoltiplicataY(double cm)
    {
      List<GenCoppiaStr<double, double>> p = new List<GenCoppiaStr<double, double>>(m_p.Count);
      for (int i = 0; i <= m_p.Count - 1; i++)
      {
        p.Add(new GenCoppiaStr<double, double>(m_p[i].Ele1, m_p[i].Ele2 * cm));
      }
      return new MatFunLineaSpezzata(p, m_oes, m_oei);
    }
    // Restituisce una funzione ottenuta moltiplicando tutte le ascisse e le ordinate della funzione per le costanti 
    // specificate
    public MatFunLineaSpezzata MoltiplicataXY(double cmx, double cmy)
    {
      List<GenCoppiaStr<double, double>> p = new List<GenCoppiaStr<double, double>>(m_p.Count);
      for (int i = 0; i <= m_p.Count - 1; i++)
      {
        p.Add(new GenCoppiaStr<double, double>(m_p[i].Ele1 * cmx, m_p[i].Ele2 * cmy));
      }
      return new MatFunLineaSpezzata(p, m_oes, m_oei);
    }


    // Restituisce la variabile dipendente corrispondente al valore della variabile indipendente specificata.
    // Gli estremi della funzione sono valori dove la funzione non è definita.
    public double Valore(double x, int ip0, bool dxpos)
    {
      // Cerca l'intervallo con estremo inferiore nel punto i
      int i = TrovaIntervalloDaX(x, ip0, dxpos);
      // Funzione non definita in questo punto
      switch (i)
      {
        case -1:   // Sottovuoto
          return double.NaN;
        case -2:   // A destra
          switch (m_oes)
          {
            case OpzioniEstremo.Costante:
              return m_p[m_p.Count - 1].Ele2;
            case OpzioniEstremo.Parallelo:
              // Parallelo extends the last segment past the end. With only one point there is no
              // slope, so it falls back to a constant value.
              if (m_p.Count >= 2)
              {
                double dx = m_p[m_p.Count - 1].Ele1 - m_p[m_p.Count - 2].Ele1;
                // If the last segment is vertical its slope is undefined, so the last ordinate is
                // used.
                if (dx == 0) return m_p[m_p.Count - 1].Ele2;
                double dy = m_p[m_p.Count - 1].Ele2 - m_p[m_p.Count - 2].Ele2;
                // Example: last points (2, 4) and (3, 6) with x = 5 give 4 + 3 * 2 / 1 = 10.
                return m_p[m_p.Count - 2].Ele2 + (x - m_p[m_p.Count - 2].Ele1) * dy / dx;
              }
              else
              {
                return m_p[m_p.Count - 1].Ele2;
              }
            default:
              return double.NaN;
          }
        case -3:   // A sinistra
          switch (m_oei)
          {
            case OpzioniEstremo.Costante:
              return m_p[0].Ele2;
            case OpzioniEstremo.Parallelo:
              if (m_p.Count >= 2)
              {
                // dx and dy are both taken as first minus second, so their ratio is still the
                // slope of the first segment.
                double dx = m_p[0].Ele1 - m_p[1].Ele1;
                if (dx == 0) return m_p[0].Ele2;
                double dy = m_p[0].Ele2 - m_p[1].Ele2;
                return m_p[1].Ele2 + (x - m_p[1].Ele1) * dy / dx;
              }
              else
              {
                return m_p[0].Ele2;
              }
            default:
              return double.NaN;
          }
        default:
          // A single point is a valid interval only for x equal to its ascissa, because the range
          // checks have already excluded every other x.
          if (m_p.Count == 1)
          {
            return m_p[0].Ele2;
          }
          else
          {
            return ValoreIntervalloDaX(x, i);
          }
      }
    }


    // Restituisce la variabile indipendente corrispondente al valore della variabile dipendente specificata.
    // Se più coppie di valori soddisfano la ricerca, viene restituita la prima che si incontra in base 
    // all'indice del vettore
    public double CalcolaX(double y)
    {
      int i = TrovaIntervalloDaY(y);
      if (i < 0)
      {
        // Non coincidente con nessun punto della funzione !
        return double.NaN;
      }
      else if (m_p.Count == 1)
      {
        return m_p[0].Ele1;
      }
      else
      {
        return ValoreIntervalloDaY(y, i);
      }
    }

    // Restituisce la variabile indipendente corrispondente al valore della variabile dipendente specificata.
    // La ricerca parte dall'indice ip0
    public double CalcolaX(double y, int ip0, bool dxpos)
    {
      int i = TrovaIntervalloDaY(y, ip0, dxpos);
      if (i < 0)
      {
        // Past the last segment the line is extended along the last segment, and only the extended
        // part is accepted. A result behind the last point lies on the wrong side and gives NaN.
        if (dxpos && (m_oes == OpzioniEstremo.Parallelo) && (m_p.Count > 1))
        {
          double dx = m_p[m_p.Count - 1].Ele1 - m_p[m_p.Count - 2].Ele1;
          double dy = m_p[m_p.Count - 1].Ele2 - m_p[m_p.Count - 2].Ele2;
          // A horizontal last segment never reaches any other y, and a vertical one has no single
          // x, so both give NaN.
          if ((dx == 0.0) || (dy == 0.0)) return double.NaN;
          double r = m_p[m_p.Count - 1].Ele1 + (y - m_p[m_p.Count - 1].Ele2) * dx / dy;
          // This check rejects solutions that would fall back inside the defined range instead of
          // on the extension.
          if (r < m_p[m_p.Count - 1].Ele1) return double.NaN;
          return r;
        }
        else if ((!dxpos) && (m_oei == OpzioniEstremo.Parallelo) && (m_p.Count > 1))
        {
          double dx = m_p[0].Ele1 - m_p[1].Ele1;
          double dy = m_p[0].Ele2 - m_p[1].Ele2;
          if ((dx == 0.0) || (dy == 0.0)) return double.NaN;
          double r = m_p[0].Ele1 + (y - m_p[0].Ele2) * dx / dy;
          // Mirror of the right side: only results at or before the first point are accepted.
          if (r > m_p[0].Ele1) return double.NaN;
          return r;
        }
        else
        {
          return double.NaN;
        }
      }
      else if (m_p.Count == 1)
      {
        return m_p[0].Ele1;
      }
      else
      {
        return ValoreIntervalloDaY(y, i);
      }
    }

    // Restituisce la variabile indipendente corrispondente al valore della variabile dipendente specificata a partire
    // dal punto con ascissa x0. Se non viene trovata intersezione, viene restituito NaN di default salvo il caso in cui 
    // la funzione sia lineare a tratti e la x sussiste.
    public double CalcolaX(double y, double x0, int ip0, bool dxpos)
    {
      // A negative ip0 means no starting interval is known, so it is found from x0. If x0 is
      // outside the range this gives -2 or -3, and the search below then returns -1.
      if (ip0 < 0) ip0 = TrovaIntervalloDaX(x0);
      int i = TrovaIntervalloDaY(y, ip0, dxpos);
      if (i < 0)
      {
        if (dxpos && (m_oes == OpzioniEstremo.Parallelo) && (m_p.Count > 1))
        {
          double dx = m_p[m_p.Count - 1].Ele1 - m_p[m_p.Count - 2].Ele1;
          double dy = m_p[m_p.Count - 1].Ele2 - m_p[m_p.Count - 2].Ele2;
          if ((dx == 0.0) || (dy == 0.0)) return double.NaN;
          double r = m_p[m_p.Count - 1].Ele1 + (y - m_p[m_p.Count - 1].Ele2) * dx / dy;
          // Here the limit is x0 rather than the last point, so a result between x0 and the end
          // point is also accepted.
          if (r < x0) return double.NaN;
          return r;
        }
        else if ((!dxpos) && (m_oei == OpzioniEstremo.Parallelo) && (m_p.Count > 1))
        {
          double dx = m_p[0].Ele1 - m_p[1].Ele1;
          double dy = m_p[0].Ele2 - m_p[1].Ele2;
          if ((dx == 0.0) || (dy == 0.0)) return double.NaN;
          double r = m_p[0].Ele1 + (y - m_p[0].Ele2) * dx / dy;
          if (r > x0) return double.NaN;
          return r;
        }
        else
        {
          return double.NaN;
        }
      }
      else if (m_p.Count == 1)
      {
        return m_p[0].Ele1;
      }
      else
      {
        return ValoreIntervalloDaY(y, i);
      }
    }


    // Restituisce una struttura di tipo Posizione che identifica un punto della funzione, governata dalla variabile x
    public Posizione PosizioneDaX(double x)
    {
      // The Posizione returned keeps the interval index, or -2 or -3 when outside the range, so
      // AggiornaPosizioneDaX can continue the search from it. null means the function is empty or
      // the extreme is Tronca.
      int i = TrovaIntervalloDaX(x);
      // Funzione non definita in questo punto
      switch (i)
      {
        case -1:   // Sottovuoto
          return null;
        case -2:   // A destra
          switch (m_oes)
          {
            case OpzioniEstremo.Costante:
              return new Posizione(-2, x, m_p[m_p.Count - 1].Ele2);
            case OpzioniEstremo.Parallelo:
              if (m_p.Count >= 2)
              {
                double dx = m_p[m_p.Count - 1].Ele1 - m_p[m_p.Count - 2].Ele1;
                if (dx == 0) return new Posizione(-2, x, m_p[m_p.Count - 1].Ele2);
                double dy = m_p[m_p.Count - 1].Ele2 - m_p[m_p.Count - 2].Ele2;
                return new Posizione(-2, x, m_p[m_p.Count - 2].Ele2 + (x - m_p[m_p.Count - 2].Ele1) * dy / dx);
              }
              else
              {
                return new Posizione(-2, x, m_p[m_p.Count - 1].Ele2);
              }
            default:
              return null;
          }
        case -3:   // A sinistra
          switch (m_oei)
          {
            case OpzioniEstremo.Costante:
              return new Posizione(-3, x, m_p[0].Ele2);
            case OpzioniEstremo.Parallelo:
              if (m_p.Count >= 2)
              {
                double dx = m_p[0].Ele1 - m_p[1].Ele1;
                if (dx == 0) return new Posizione(-3, x, m_p[0].Ele2);
                double dy = m_p[0].Ele2 - m_p[1].Ele2;
                return new Posizione(-3, x, m_p[1].Ele2 + (x - m_p[1].Ele1) * dy / dx);
              }
              else
              {
                return new Posizione(-3, x, m_p[0].Ele2);
              }
            default:
              return null;
          }
        default:
          if (m_p.Count == 1)
          {
            // A Posizione on a single point stores index 0 even though there is no segment 0 to 1.
            return new Posizione(0, x, m_p[0].Ele2);
          }
          else
          {
            return new Posizione(i, x, ValoreIntervalloDaX(x, i));
          }
      }
    }

    // Aggiorna la posizione specificata a partire dalla posizione precendente aggiornata con la variazione specificata di x.
    // Ritorna False quando la procedura non può eseguire l'aggiornamento richiesto.
    public bool AggiornaPosizioneDaX(Posizione p, double deltax)
    {
      // A zero step leaves p unchanged and counts as success.
      if (deltax == 0) return true;
      // Calcola l'intervallo
      int i = -1;
      if (p.Indice == -3)
      {
        // Coming from the left extension, the search restarts from the first interval only once
        // the new x has re-entered the range.
        if (m_p.Count > 0 && p.X + deltax >= m_p[0].Ele1) i = TrovaIntervalloDaX(p.X + deltax, 0, true); else i = -3;
      }
      else if (p.Indice == -2)
      {
        // Coming from the right extension, the search runs backwards from the last point.
        if (m_p.Count > 0 && p.X + deltax <= m_p[m_p.Count - 1].Ele1) i = TrovaIntervalloDaX(p.X + deltax, m_p.Count - 1, false); else i = -2;
      }
      else if (p.Indice >= 0 && p.Indice < m_p.Count - 1)
      {
        if (deltax < 0)
        {
          // When moving left, the search starts from the end point of the current interval, so the
          // current interval itself is also found.
          i = TrovaIntervalloDaX(p.X + deltax, p.Indice + 1, false);
        }
        else
        {
          i = TrovaIntervalloDaX(p.X + deltax, p.Indice, true);
        }
      }
      // Funzione non definita in questo punto
      switch (i)
      {
        case -1:   // Sottovuoto
          return false;
        case -2:   // A destra
          switch (m_oes)
          {
            case OpzioniEstremo.Costante:
              p.Indice = -2;
              // X is updated only on success, so p is left unchanged whenever the method returns
              // false.
              p.X += deltax;
              p.Y = m_p[m_p.Count - 1].Ele2;
              return true;
            case OpzioniEstremo.Parallelo:
              if (m_p.Count >= 2)
              {
                double dx = m_p[m_p.Count - 1].Ele1 - m_p[m_p.Count - 2].Ele1;
                if (dx == 0) { p.Indice = -2; p.X += deltax; p.Y = m_p[m_p.Count - 1].Ele2; return true; }
                double dy = m_p[m_p.Count - 1].Ele2 - m_p[m_p.Count - 2].Ele2;
                // The slope is applied from the second-to-last point using the already updated X.
                p.Indice = -2; p.X += deltax; p.Y = m_p[m_p.Count - 2].Ele2 + (p.X - m_p[m_p.Count - 2].Ele1) * dy / dx; return true;
              }
              else
              {
                p.Indice = -2; p.X += deltax; p.Y = m_p[m_p.Count - 1].Ele2; return true;
              }
            default:
              return false;
          }
        case -3:   // A sinistra
          switch (m_oei)
          {
            case OpzioniEstremo.Costante:
              p.Indice = -3;
              p.X += deltax;
              p.Y = m_p[0].Ele2;
              return true;
            case OpzioniEstremo.Parallelo:
              if (m_p.Count >= 2)
              {
                double dx = m_p[0].Ele1 - m_p[1].Ele1;
                if (dx == 0) { p.Indice = -3; p.X += deltax; p.Y = m_p[0].Ele2; return true; }
                double dy = m_p[0].Ele2 - m_p[1].Ele2;
                p.Indice = -3; p.X += deltax; p.Y = m_p[1].Ele2 + (p.X - m_p[1].Ele1) * dy / dx; return true;
              }
              else
              {
                p.Indice = -3; p.X += deltax; p.Y = m_p[0].Ele2; return true;
              }
            default:
              return false;
          }
        default:
          if (m_p.Count == 1)
          {
            p.Indice = 0; p.X += deltax; p.Y = m_p[0].Ele2; return true;
          }
          else
          {
            p.Indice = i; p.X += deltax; p.Y = ValoreIntervalloDaX(p.X, i); return true;
          }
      }
    }

    // Restituisce i valori minimo e massimo della derivata dY/dX considerando i valori validi della funzione;
    // restituisce False se nessun valore valido è stato trovato
    public bool CalcolaDySuDxMinMax(ref double rmin, ref double rmax)
    {
      // With no valid segment both outputs stay 0 and false is returned.
      rmin = 0; rmax = 0;
      bool trovato = false;
      // Only segments with ascisse strictly increasing count. Vertical or backwards segments are
      // skipped.
      for (int i = 0; i <= m_p.Count - 2; i++)
      {
        double dx = m_p[i + 1].Ele1 - m_p[i].Ele1;
        if (dx > 0)
        {
          double dy = m_p[i + 1].Ele2 - m_p[i].Ele2;
          double r = dy / dx;
          if (trovato)
          {
            rmin = Math.Min(r, rmin); rmax = Math.Max(r, rmax);
          }
          else
          {
            rmin = r; rmax = r; trovato = true;
          }
        }
      }
      return trovato;
    }

    // Restituisce i valori minimo e massimo della derivata dX/dY considerando i valori validi della funzione;
    // restituisce False se nessun valore valido è stato trovato
    public bool CalcolaDxSuDyMinMax(ref double rmin, ref double rmax)
    {
      rmin = 0; rmax = 0;
      bool trovato = false;
      for (int i = 0; i <= m_p.Count - 2; i++)
      {
        double dy = m_p[i + 1].Ele2 - m_p[i].Ele2;
        // Horizontal segments are skipped because dX/dY is infinite on them. The sign of dy is
        // kept, so the ratio can be negative.
        if (!(dy == 0))
        {
          double dx = m_p[i + 1].Ele1 - m_p[i].Ele1;
          double r = dx / dy;
          if (trovato)
          {
            rmin = Math.Min(r, rmin); rmax = Math.Max(r, rmax);
          }
          else
          {
            rmin = r; rmax = r; trovato = true;
          }
        }
      }
      return trovato;
    }

    // Ricerca binariamente l'intervallo che  contiene la ascissa x, assumendo la lista di punti
    // ordinata in modo CRESCENTE sui valori delle ascisse.
    // Gli eventuali punti superiori all'ascissa massima sono considerati fuori dalla funzione
    // Viene restituito l'indice dell'intervallo oppure uno dei seguenti valori:
    //  -1 : la function non contiene punti
    //  -2 : il punto è fuori dalla function perchè è superiore all'ascissa massima
    //  -3 : il punto è fuori dalla function perchè è inferiore all'ascissa minima
    private int TrovaIntervalloDaX(double x)
    {
      // Caso banale della function con zero elementi
      if (m_p.Count <= 0) return -1;
      // Controlla gli estremi
      if (x < m_p[0].Ele1) return -3;
      if (x > m_p[m_p.Count - 1].Ele1) return -2;
      // Cerca per intervallo
      if (m_p.Count == 1) return 0;
      // The search needs the points sorted by ascending ascissa; with unsorted points the interval
      // returned has no meaning.
      int i = Sda.VetRicercaBinaria(m_p, 0, m_p.Count - 1,
                                    m_p.Count / 2, new GenCoppiaStr<double, double>(x, 0), new GenCoppiaStr<double, double>.ConfrontaPerEle1Cres());
      if (i < 0)
      {
        // A miss returns the bitwise complement of the insertion point, so ~i - 1 is the index of
        // the last point with ascissa below x. Example: ascisse 0, 2, 5 and x = 3 give insertion
        // point 2 and interval 1. The end checks above keep the result within 0..Count-2.
        return ~i - 1;
      }
      else
      {
        // An exact hit on the last point is moved back to the last interval, because interval i
        // needs point i + 1 for the interpolation.
        return (i == m_p.Count - 1) ? m_p.Count - 2 : i;
      }
    }

    // Ricerca binariamente l'intervallo che  contiene la ascissa x, a partire dall'intervallo
    // ip0; in caso non venga trovato nessun intervallo utile restituisce uno dei seguenti valori:
    //  -1 : la function non contiene punti
    //  -2 : il punto è fuori dalla function perchè è superiore all'ascissa massima
    //  -3 : il punto è fuori dalla function perchè è inferiore all'ascissa minima
    private int TrovaIntervalloDaX(double x, int ip0, bool dxpos)
    {
      // Caso banale della function con zero elementi
      if (m_p.Count <= 0) return -1;
      // Controlla gli estremi
      if (x < m_p[0].Ele1) return -3;
      if (x > m_p[m_p.Count - 1].Ele1) return -2;
      // Cerca per intervallo
      if (m_p.Count == 1) return 0;

      int i;
      if (dxpos)
      {
        // When ip0 is the last point there is no point ip0 + 1, so the interval that ends at ip0
        // is checked instead, and ip0 - 1 is returned as the index.
        if (ip0 == m_p.Count - 1)
        {
          // The interval ending at ip0 starts at ip0 - 1.
          if ((m_p[ip0 - 1].Ele1 <= x) && (m_p[ip0].Ele1 >= x)) return ip0 - 1;
        }
        else if ((m_p[ip0].Ele1 <= x) && (m_p[ip0 + 1].Ele1 >= x))
        {
          return ip0;
        }
      }
      else
      {
        // With ip0 = 0 there is no point ip0 - 1, so the interval that starts at ip0 is checked.
        if (ip0 == 0)
        {
          if ((m_p[ip0].Ele1 <= x) && (m_p[ip0 + 1].Ele1 >= x)) return ip0;
        }
        else if ((m_p[ip0 - 1].Ele1 <= x) && (m_p[ip0].Ele1 >= x))
        {
          return ip0 - 1;
        }
      }
      // The quick check on ip0 failed, so the search covers only the side of ip0 in the direction
      // of travel, from ip0 to the end when moving right and from 0 to ip0 when moving left.
      i = 0;
      if (dxpos)
      {
        i = Sda.VetRicercaBinaria(m_p, ip0, m_p.Count - 1, (ip0 + m_p.Count) / 2, new GenCoppiaStr<double, double>(x, 0), new GenCoppiaStr<double, double>.ConfrontaPerEle1Cres());
      }
      else
      {
        // When moving left ip0 must be a valid point index no greater than Count - 1.
        i = Sda.VetRicercaBinaria(m_p, 0, ip0, ip0 / 2, new GenCoppiaStr<double, double>(x, 0), new GenCoppiaStr<double, double>.ConfrontaPerEle1Cres());
      }
      if (i < 0)
      {
        return ~i - 1;
      }
      else
      {
        return (i == m_p.Count - 1) ? m_p.Count - 2 : i;
      }
    }

    // Calcola ne più ne meno che il valore con interpolazione lineare nel dell'intervallo specificato
    private double ValoreIntervalloDaX(double x, int i)
    {
      // A vertical segment (equal ascisse) has no slope, so the midpoint of the two ordinate is
      // returned instead of dividing by zero.
      if (m_p[i + 1].Ele1 == m_p[i].Ele1)
      {
        return 0.5 * (m_p[i + 1].Ele2 + m_p[i].Ele2);
      }
      else
      {
        // Example: points (0, 10) and (4, 30) with x = 1 give 10 + 1 * 20 / 4 = 15.
        return m_p[i].Ele2 + (x - m_p[i].Ele1) * (m_p[i + 1].Ele2 - m_p[i].Ele2) / (m_p[i + 1].Ele1 - m_p[i].Ele1);
      }
    }

    // Equivale alla versione della ricerca binaria con dxpos = True
    private int TrovaIntervalloDaY(double y)
    {
      return TrovaIntervalloDaY(y, 0, true);
    }

    // Restituisce un'intervallo che contenga la ordinata richiesta
    private int TrovaIntervalloDaY(double y, int ip0, bool dxpos)
    {
      // Caso banale della function con zero elementi
      if (m_p.Count <= 0) return -1;
      // Caso della function con un solo punto
      if (m_p.Count == 1)
      {
        // With a single point only an exact match of the ordinate counts.
        if (m_p[0].Ele2 == y) return 0; else return -1;
      }
      // Cerca per intervallo
      int i;
      // A linear scan is used because the ordinate need not be sorted. The first segment whose end
      // points bracket y wins, inclusive at both ends, so a y on a shared vertex matches the
      // earlier segment when scanning right.
      if (dxpos)
      {
        for (i = ip0; i <= m_p.Count - 2; i++)
        {
          if (((m_p[i].Ele2 <= y) && (m_p[i + 1].Ele2 >= y)) ||
              ((m_p[i].Ele2 >= y) && (m_p[i + 1].Ele2 <= y))) return i;
        }
      }
      else
      {
        // Scanning left, the segment (i - 1, i) is checked and its start index i - 1 is returned.
        // ip0 must be no greater than Count - 1.
        for (i = ip0; i >= 1; i--)
        {
          if (((m_p[i].Ele2 <= y) && (m_p[i - 1].Ele2 >= y)) ||
              ((m_p[i].Ele2 >= y) && (m_p[i - 1].Ele2 <= y))) return i - 1;
        }
      }
      return -1;
    }

    // Calcola ne più ne meno che il valore con interpolazione lineare nel dell'intervallo specificato
    private double ValoreIntervalloDaY(double y, int i)
    {
      // A horizontal segment matches every x across its span for this y, so the midpoint of the
      // ascisse is returned. Example: (2, 5) and (6, 5) with y = 5 give 4.
      if (m_p[i + 1].Ele2 == m_p[i].Ele2)
      {
        return 0.5 * (m_p[i + 1].Ele1 + m_p[i].Ele1);
      }
      else
      {
        // Example: points (0, 10) and (4, 30) with y = 15 give 0 + 5 * 4 / 20 = 1.
        return m_p[i].Ele1 + (y - m_p[i].Ele2) * (m_p[i + 1].Ele1 - m_p[i].Ele1) / (m_p[i + 1].Ele2 - m_p[i].Ele2);
      }
    }

    // Proprietà
    public override double XMin
    {
      get
      {
        if (m_p.Count > 0)
        {
          return m_p[0].Ele1;
        }
        else
        {
          return 0;
        }
      }
    }

    public override double XMax
    {
      get
      {
        if (m_p.Count > 0)
        {
          return m_p[m_p.Count - 1].Ele1;
        }
        else
        {
          return 0;
        }
      }
    }

    // Restituisce la Y associata al valore di X specificato.
    public override double Valore(double x)
    {
      int i = TrovaIntervalloDaX(x);
      // Funzione non definita in questo punto
      switch (i)
      {
        case -1:   // Sottovuoto
          return double.NaN;
        case -2:   // A destra
          switch (m_oes)
          {
            case OpzioniEstremo.Costante:
              return m_p[m_p.Count - 1].Ele2;
            case OpzioniEstremo.Parallelo:
              if (m_p.Count >= 2)
              {
                double dx = m_p[m_p.Count - 1].Ele1 - m_p[m_p.Count - 2].Ele1;
                if (dx == 0) return m_p[m_p.Count - 1].Ele2;
                double dy = m_p[m_p.Count - 1].Ele2 - m_p[m_p.Count - 2].Ele2;
                return m_p[m_p.Count - 2].Ele2 + (x - m_p[m_p.Count - 2].Ele1) * dy / dx;
              }
              else
              {
                return m_p[m_p.Count - 1].Ele2;
              }
            default:
              return double.NaN;
          }
        case -3:   // A sinistra
          switch (m_oei)
          {
            case OpzioniEstremo.Costante:
              return m_p[0].Ele2;
            case OpzioniEstremo.Parallelo:
              if (m_p.Count >= 2)
              {
                double dx = m_p[0].Ele1 - m_p[1].Ele1;
                if (dx == 0) return m_p[0].Ele2;
                double dy = m_p[0].Ele2 - m_p[1].Ele2;
                return m_p[1].Ele2 + (x - m_p[1].Ele1) * dy / dx;
              }
              else
              {
                return m_p[0].Ele2;
              }
            default:
              return double.NaN;
          }
        default:
          if (m_p.Count == 1)
          {
            return m_p[0].Ele2;
          }
          else
          {
            return ValoreIntervalloDaX(x, i);
          }
      }
    }

    object ICloneable.Clone()
    {
      return this.Clone();
    }

    public new MatFunLineaSpezzata Clone()
    {
      return new MatFunLineaSpezzata(this);
    }

    public override bool Equals(object obj)
    {
      // The base class decides first, and then the points are compared in order. The extreme
      // options take no part in equality.
      if (!base.Equals(obj)) return false;
      if (obj == null) return false;
      if (!(obj is MatFunLineaSpezzata)) return false;
      MatFunLineaSpezzata f = (MatFunLineaSpezzata)obj;
      if (m_p.Count != f.m_p.Count) return false;
      for (int i = 0; i <= m_p.Count - 1; i++)
      {
        // Equality of each pair is left to GenCoppiaStr.Equals.
        if (!m_p[i].Equals(f.m_p[i])) return false;
      }
      return true;
    }

    public static bool operator ==(MatFunLineaSpezzata a, MatFunLineaSpezzata b)
    {
      // A null left operand gives true only when the right operand is also null.
      if ((object)a == null) return (object)b == null;
      return a.Equals(b);
    }

    public static bool operator !=(MatFunLineaSpezzata a, MatFunLineaSpezzata b)
    {
      return !(a == b);
    }

    // Restituisce il codice xml corrispondente
    public void ConvertiInXml(XmlWriter wrt, string ns_uri)
    {
      wrt.WriteStartElement("MatFunLineaSpezzata", ns_uri);
      wrt.WriteAttributeString("versione", ns_uri, "1.0");
      // The two arrays are written one after the other as child elements. The reader expects the
      // ascisse first and the ordinate second. The extreme options are not saved.
      double[] vec_x = Ascisse();
      double[] vec_y = Ordinate();
      XmlConv.XmlArrayDoubleSalva(wrt, ns_uri, vec_x);
      XmlConv.XmlArrayDoubleSalva(wrt, ns_uri, vec_y);
      wrt.WriteEndElement();
    }

    public void ConvertiDaXml(XmlReader rdr, string ns_uri)
    {
      if ((rdr.NodeType != XmlNodeType.Element) || (rdr.LocalName != "MatFunLineaSpezzata"))
      {
        throw new ErrXmlConvNomeElementoException("MatFunLineaSpezzata", rdr.LocalName);
      }
      if ((!rdr.MoveToFirstAttribute()) || (rdr.LocalName != "versione"))
        throw new ErrXmlConvAttributoMancanteException("MatFunLineaSpezzata", "versione");
      if (rdr.Value != "1.0") throw new ErrXmlConvVersioneException("MatFunLineaSpezzata", rdr.Value);

      // The reader goes back to the element so that its depth can be compared with the children.
      // Reading stops as soon as the depth goes back to prz or below.
      rdr.MoveToElement();
      int prz = rdr.Depth;
      rdr.Read();
      if (rdr.Depth <= prz) return;
      while (rdr.Depth > prz)
      {
        if (rdr.NodeType == XmlNodeType.Element)
        {
          double[] vec_x = XmlConv.XmlArrayDoubleLeggi(rdr, ns_uri);
          // Any non-element nodes between the two arrays, such as whitespace, are skipped.
          while (rdr.NodeType != XmlNodeType.Element)
          {
            rdr.Read();
            if (rdr.Depth <= prz) return;
          }
          double[] vec_y = XmlConv.XmlArrayDoubleLeggi(rdr, ns_uri);
          // If the arrays have different lengths the extra values are dropped. If there are no
          // child elements the points are left as they were.
          this.ImpostaDaAscisseEOrdinate(vec_x, vec_y);
          // After the arrays are read, the reader is moved out of this element so the caller can
          // continue after it.
          XmlConv.XmlEsciDaElemento(rdr, prz);
          break;
        }
        rdr.Read();
        if (rdr.Depth <= prz) return;
      }
    }

    public static string NomeElementoXml(string ns_prefix = null)
    {
      if (string.IsNullOrEmpty(ns_prefix))
      {
        return ("MatFunLineaSpezzata");
      }
      else
      {
        return (ns_prefix + ":MatFunLineaSpezzata");
      }
    }

    public IEnumerator GetEnumerator()
    {
      return m_p.GetEnumerator();
    }

    IEnumerator<GenCoppiaStr<double, double>> IEnumerable<GenCoppiaStr<double, double>>.GetEnumerator()
    {
      return m_p.GetEnumerator();
    }

    void ICollection<GenCoppiaStr<double, double>>.Add(GenCoppiaStr<double, double> item)
    {
      this.PuntoAggiungi(item);
    }

    void ICollection<GenCoppiaStr<double, double>>.Clear()
    {
      this.Svuota();
    }

    bool ICollection<GenCoppiaStr<double, double>>.Contains(GenCoppiaStr<double, double> item)
    {
      return m_p.Contains(item);
    }

    void ICollection<GenCoppiaStr<double, double>>.CopyTo(GenCoppiaStr<double, double>[] array, int arrayIndex)
    {
      m_p.CopyTo(array, arrayIndex);
    }

    int ICollection<GenCoppiaStr<double, double>>.Count
    {
      get { return m_p.Count; }
    }

    bool ICollection<GenCoppiaStr<double, double>>.IsReadOnly
    {
      get { return false; }
    }

    bool ICollection<GenCoppiaStr<double, double>>.Remove(GenCoppiaStr<double, double> item)
    {
      int i = m_p.IndexOf(item);
      if (i < 0) return false;
      this.PuntoElimina(i);
      return true;
    }

    int IList<GenCoppiaStr<double, double>>.IndexOf(GenCoppiaStr<double, double> item)
    {
      return m_p.IndexOf(item);
    }

    void IList<GenCoppiaStr<double, double>>.Insert(int index, GenCoppiaStr<double, double> item)
    {
      this.PuntoInserisci(index, item);
    }

    GenCoppiaStr<double, double> IList<GenCoppiaStr<double, double>>.this[int index]
    {
      get { return m_p[index]; }
      // The indexer replaces the point without checking the order, so the caller must keep the
      // ascisse ascending.
      set { m_p[index] = value; }
    }

    void IList<GenCoppiaStr<double, double>>.RemoveAt(int index)
    {
      this.PuntoElimina(index);
    }


    #region Sotto tipi

    [Serializable]
    public enum OpzioniEstremo
    {
      /// <summary>
      /// Tronca leaves the function undefined past that end: lookups give NaN, positions null, and
      /// updates false.
      /// </summary>
      Tronca = 0,
      Costante = 1,
      /// <summary>
      /// Parallelo extends the line with the slope of the outermost segment.
      /// </summary>
      Parallelo = 2
    }

    #endregion
  }
}
