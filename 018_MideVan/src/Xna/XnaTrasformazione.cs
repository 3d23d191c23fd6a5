using System;
using Microsoft.Xna.Framework;

namespace MideVan
{
    // Trasformazioni.

    /// <summary>
    /// Trasformazione (matrice in coordinate XNA) applicata a un elemento. Questa classe è fissa:
    /// una classe derivata può cambiarla nel tempo ridefinendo Aggiorna.
    /// </summary>
    public class XnaTrasformazione
    {
        private Matrix m_m;

        /// <summary>
        /// Costruttore di default: identità.
        /// </summary>
        public XnaTrasformazione() : this(Matrix.Identity)
        {
        }

        /// <summary>
        /// Costruttore.
        /// </summary>
        /// <param name="m">Matrice.</param>
        public XnaTrasformazione(Matrix m)
        {
            m_m = m;
        }

        /// <summary>
        /// Matrice.
        /// </summary>
        public Matrix M
        {
            get { return m_m; }
            set { m_m = value; }
        }

        /// <summary>
        /// Aggiornamento nel tempo (nessuno per una trasformazione fissa).
        /// </summary>
        /// <param name="tt">Tempo totale.</param>
        /// <param name="dt">Tempo trascorso dall'ultima chiamata.</param>
        /// <param name="opzd">Opzioni di disegno.</param>
        public virtual void Aggiorna(TimeSpan tt, TimeSpan dt, XnaBase.OpzDisegno opzd)
        {
        }

        /// <summary>
        /// Clona.
        /// </summary>
        /// <returns>Il clone.</returns>
        public virtual XnaTrasformazione Clone()
        {
            return (XnaTrasformazione)MemberwiseClone();
        }

        /// <summary>
        /// Test di uguaglianza: stesso tipo e stessa matrice.
        /// </summary>
        public override bool Equals(object obj)
        {
            if (Object.ReferenceEquals(obj, null) || obj.GetType() != GetType())
            {
                return false;
            }
            return m_m == ((XnaTrasformazione)obj).m_m;
        }

        /// <summary>
        /// Restituisce il codice hash.
        /// </summary>
        public override int GetHashCode()
        {
            return GetType().GetHashCode();
        }
    }
}
