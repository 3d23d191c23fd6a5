/*
 * Wraps a square matrix, an index array sized to its rows, and m_d, for LU work done by
 * MatMatrici. Fattorizza checks the matrix and passes all three to LUFattorizza. Risolvi then
 * hands the same matrix and index array, with a vector, to LURisolvi, so Fattorizza must run
 * first. Setting Matrice resets the index array and m_d.
 */
namespace MideVan
{
  public sealed class MatFattLU
  {
    private MatMatrice m_mat;
    private int[] m_indx;
    private double m_d;

    public MatFattLU()
    {
      m_mat = null;
      m_indx = null;
      // The default constructor leaves no matrix, so Matrice must be set before Fattorizza or
      // Risolvi.
      m_d = 0;
    }

    public MatFattLU(MatMatrice m)
    {
      m_mat = m;
      m_indx = new int[m_mat.NumRig];
      m_d = 1;
    }

    public MatMatrice Matrice
    {
      get { return m_mat; }
      set
      {
        m_mat = value;
        if (m_indx == null || m_indx.Length != m_mat.NumRig)
          m_indx = new int[m_mat.NumRig];
        else
        {
          for (int i = 0; i < m_indx.Length; ++i)
          {
            m_indx[i] = 0;
          }
        }
        m_d = 1;
      }
    }

    public void Fattorizza()
    {
      if (m_mat.Vuota)
        throw new Mat.ErrMatriceInadattaException("Matrice nulla.");
      if (!m_mat.Quadrata())
        throw new Mat.ErrMatriceInadattaException("Matrice non quadrata.");

      MatMatrici.LUFattorizza(m_mat, m_indx, ref m_d);
    }

    public void Risolvi(MatVettore v)
    {
      // The vector needs one entry per matrix row.
      if (v.Numero != m_mat.NumRig || m_indx.Length != m_mat.NumRig)
        throw new Mat.ErrVettoreInadattoException("Vettore con dimensione inadatta.");

      MatMatrici.LURisolvi(m_mat, m_indx, v);
    }
  }
}
