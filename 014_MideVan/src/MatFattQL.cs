/*
 * Runs three MatMatrici steps in a fixed order on a square matrix and two arrays sized to its
 * rows: QlTridiag, then QlAuto, then QlOrdina if asked. Each step takes the matrix and arrays as
 * the previous step left them. Afterwards Autovalore reads m_d and Autovettore reads the matrix by
 * column. Setting Matrice resizes or zeroes both arrays.
 */
namespace MideVan
{
  public sealed class MatFattQL
  {
    private MatMatrice m_mat;
    private double[] m_d;
    private double[] m_e;

    public MatFattQL()
    {
      m_mat = null;
      m_d = null;
      // Without a matrix, Matrice must be set before Fattorizza.
      m_e = null;
    }

    public MatFattQL(MatMatrice m)
    {
      m_mat = m;
      m_d = new double[m_mat.NumRig];
      m_e = new double[m_mat.NumRig];
    }

    public MatMatrice Matrice
    {
      get { return m_mat; }
      set
      {
        m_mat = value;
        int i;
        if (m_d == null || m_d.Length != m_mat.NumRig)
          m_d = new double[m_mat.NumRig];
        else
        {
          for (i = 0; i < m_d.Length; ++i)
          {
            m_d[i] = 0;
          }
        }

        if (m_e == null || m_e.Length != m_mat.NumRig)
          m_e = new double[m_mat.NumRig];
        else
        {
          for (i = 0; i < m_e.Length; ++i)
          {
            m_e[i] = 0;
          }
        }
      }
    }

    public void Fattorizza( bool ord )
    {
      if (m_mat.Vuota)
        throw new Mat.ErrMatriceInadattaException("Matrice nulla.");
      if (!m_mat.Quadrata())
        throw new Mat.ErrMatriceInadattaException("Matrice non quadrata.");

      MatMatrici.QlTridiag(m_mat, m_d, m_e);
      MatMatrici.QlAuto(m_d, m_e, m_mat);
      // QlOrdina gets both m_d and the matrix, so any reordering keeps values and columns paired.
      if (ord)
        MatMatrici.QlOrdina(m_d, m_mat);
    }

    public double Autovalore( int i )
    {
      // Meaningful only after Fattorizza; i runs from 0 to NumRig - 1, and any other index throws
      // IndexOutOfRangeException.
      return m_d[i];
    }

    public double Autovettore(int i, int j)
    {
      // The indices are swapped, so Autovettore(i, j) reads row j of column i: vector i is column
      // i of the matrix.
      return m_mat[j, i];
    }
  }
}
