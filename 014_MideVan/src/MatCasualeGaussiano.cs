/*
 * Draws normally distributed random numbers with a settable mean (Media) and spread (Deviatorico).
 * GeneraValore and GeneraValori both go through Metodo2. Metodo2 turns two uniform draws into a
 * pair of standard normal values, returns one of them scaled and keeps the other for the next
 * call. Changing either parameter discards that kept value.
 */
namespace MideVan
{
  using System;

  public sealed class MatCasualeGaussiano
  {
    private System.Random m_rnd;
    private double m_med;
    private double m_sqm;
    /// <summary>
    /// True while m_m2_valnum holds the second, still unscaled, value of the last pair; the next
    /// Metodo2 call returns it without drawing.
    /// </summary>
    private bool m_m2_valesi;
    private double m_m2_valnum;

    /// <summary>
    /// With mean 0 and spread 0, every generated value is 0 until Deviatorico is set.
    /// </summary>
    public MatCasualeGaussiano() : this(0, 0) {}

    public MatCasualeGaussiano(double med, double sqm)
    {
      m_m2_valesi = false;
      m_m2_valnum = 0;

      m_rnd = new Random();
      m_med = med;
      m_sqm = sqm;

      m_m2_valesi = false;
      m_m2_valnum = 0;
    }

    public double Media
    {
      get { return m_med; }
      set
      {
        if (m_med != value)
        {
          m_med = value;
          // Discarding the pending value makes the next draw start a fresh pair.
          m_m2_valesi = false;
          m_m2_valnum = 0;
        }
      }
    }

    public double Deviatorico
    {
      get { return m_sqm; }
      set
      {
        if (m_sqm != value)
        {
          m_sqm = value;
          m_m2_valesi = false;
          m_m2_valnum = 0;
        }
      }
    }

    public double GeneraValore()
    {
      return Metodo2();
    }

    public double[] GeneraValori(int nv)
    {
      double[] vn = new double[nv];
      int i;
      for (i = 0; i < nv; ++i)
      {
        vn[i] = GeneraValore();
      }
      return vn;
    }

    private double Metodo1()
    {
      bool neg;
      double tr1;
      double c0;
      double c1;
      double c2;

      double rnd = m_rnd.NextDouble();
      neg = false;
      if (rnd > 0.5)
      {
        rnd = 1 - rnd;
        neg = true;
      }

      tr1 = System.Math.Sqrt(System.Math.Log(1 / (rnd * rnd)));
      c0 = 2.515517 + tr1 * (0.802853 + tr1 * 0.010328);
      c1 = 1.0 + tr1 * (1.432788 + tr1 * (0.189269 + tr1 * 0.001308));
      c2 = tr1 - c0 / c1;
      if (neg == true)
      {
        c2 = -c2;
      }
      return m_med + c2 * m_sqm;
    }

    private double Metodo2()
    {
      if (m_m2_valesi == true)
      {
        m_m2_valesi = false;
        // The kept value is stored unscaled, so the current spread and mean are applied at the
        // moment it is returned.
        return m_m2_valnum * m_sqm + m_med;
      }
      double rnd1 = m_rnd.NextDouble();
      double rnd2 = m_rnd.NextDouble();
      
      double cmod, carg;
      // cmod is the radius sqrt(-2 ln u1) and carg is an angle uniform over a full turn; cos and
      // sin of that angle give two standard normal values. E.g. rnd1 ≈ 0.6065 gives cmod = 1 and
      // rnd2 = 0.25 gives carg = π/2, so c2 = 1 is returned as sqm + med and c1 = 0 is kept.
      cmod = System.Math.Sqrt(-2 * System.Math.Log(rnd1));
      carg = 2 * System.Math.PI * rnd2;
      double c1, c2;
      c1 = cmod * System.Math.Cos(carg);
      c2 = cmod * System.Math.Sin(carg);

      m_m2_valnum = c1;
      m_m2_valesi = true;
      return c2 * m_sqm + m_med;
    }
  }
}
