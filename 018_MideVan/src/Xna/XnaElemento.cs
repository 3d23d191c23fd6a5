using System;
using Microsoft.Xna.Framework;
using Microsoft.Xna.Framework.Graphics;

namespace MideVan
{
    // Elementi grafici XNA.

    /// <summary>
    /// Elemento grafico di una scena XNA. La scena chiama i metodi pubblici, che passano ai
    /// metodi Ele* delle classi derivate.
    /// </summary>
    public abstract class XnaElemento
    {
        /// <summary>
        /// Stringa di informazioni aggiuntive, restituita quando un raggio colpisce l'elemento.
        /// </summary>
        private string m_eis;

        /// <summary>
        /// Costruttore.
        /// </summary>
        /// <param name="eis">Stringa di informazioni aggiuntive.</param>
        protected XnaElemento(string eis)
        {
            m_eis = (Object.ReferenceEquals(eis, null) ? String.Empty : eis);
        }

        /// <summary>
        /// Costruttore di copia.
        /// </summary>
        /// <param name="xe">Oggetto da copiare.</param>
        protected XnaElemento(XnaElemento xe)
        {
            m_eis = xe.m_eis;
        }

        /// <summary>
        /// Stringa di informazioni aggiuntive.
        /// </summary>
        public string InfoStringa
        {
            get { return m_eis; }
        }

        #region Metodi della scena
        /// <summary>
        /// Elemento ha limiti (entra nel calcolo dell'ingombro della scena)?
        /// </summary>
        public bool HaLimiti
        {
            get { return EleHaLimiti; }
        }

        /// <summary>
        /// Inizializzazione rappresentazione.
        /// </summary>
        public void Inizializza(GraphicsDevice dev, XnaBase.OpzDisegno opzd)
        {
            EleInizializza(dev, opzd);
        }

        /// <summary>
        /// Creazione risorse grafiche.
        /// </summary>
        public void CreaRisorse(GraphicsDevice dev, XnaRisorse ris, XnaBase.OpzDisegno opzd)
        {
            EleCreaRisorse(dev, ris, opzd);
        }

        /// <summary>
        /// Distruzione risorse grafiche.
        /// </summary>
        public void DistruggiRisorse()
        {
            EleDistruggiRisorse();
        }

        /// <summary>
        /// Aggiornamento elemento.
        /// </summary>
        public void Aggiorna(TimeSpan tt, TimeSpan dt, XnaBase.OpzDisegno opzd)
        {
            EleAggiorna(tt, dt, opzd);
        }

        /// <summary>
        /// Disegno 2D (dopo il disegno 3D, fra Begin ed End dello SpriteBatch).
        /// </summary>
        public void Disegna2D(SpriteBatch sb, XnaEffetti eff, XnaRisorse ris, XnaBase.OpzDisegno opzd)
        {
            EleDisegna2D(sb, eff, ris, opzd);
        }

        /// <summary>
        /// Disegno 3D.
        /// </summary>
        public void Disegna3D(XnaEffetti eff, XnaRisorse ris, XnaBase.OpzDisegno opzd)
        {
            EleDisegna3D(eff, ris, opzd);
        }

        /// <summary>
        /// Sfera circoscritta in coordinate mondo.
        /// </summary>
        public BoundingSphere SferaCircoscritta(XnaRisorse ris)
        {
            return EleSferaCircoscritta(ris);
        }

        /// <summary>
        /// Intersezione con un raggio in coordinate mondo.
        /// </summary>
        /// <param name="r">Raggio.</param>
        /// <param name="cc">Se vero, basta la sfera circoscritta e il punto non è calcolato.</param>
        /// <param name="ris">Risorse grafiche.</param>
        /// <param name="pi">Punto di intersezione.</param>
        /// <param name="ie">Informazioni dell'elemento intersecato.</param>
        /// <returns>True se c'è intersezione, false altrimenti.</returns>
        public bool IntersecaRaggio(Ray r, bool cc, XnaRisorse ris, out Vector3 pi, out string ie)
        {
            return EleIntersecaRaggio(r, cc, ris, out pi, out ie);
        }
        #endregion

        #region Metodi delle classi derivate
        /// <summary>
        /// Elemento ha limiti?
        /// </summary>
        protected abstract bool EleHaLimiti { get; }

        /// <summary>
        /// Inizializzazione rappresentazione.
        /// </summary>
        protected abstract void EleInizializza(GraphicsDevice dev, XnaBase.OpzDisegno opzd);

        /// <summary>
        /// Creazione risorse grafiche.
        /// </summary>
        protected abstract void EleCreaRisorse(GraphicsDevice dev, XnaRisorse ris, XnaBase.OpzDisegno opzd);

        /// <summary>
        /// Distruzione risorse grafiche.
        /// </summary>
        protected abstract void EleDistruggiRisorse();

        /// <summary>
        /// Aggiornamento elemento.
        /// </summary>
        protected abstract void EleAggiorna(TimeSpan tt, TimeSpan dt, XnaBase.OpzDisegno opzd);

        /// <summary>
        /// Disegna elemento in 2D.
        /// </summary>
        protected abstract void EleDisegna2D(SpriteBatch sb, XnaEffetti eff, XnaRisorse ris, XnaBase.OpzDisegno opzd);

        /// <summary>
        /// Disegna elemento in 3D.
        /// </summary>
        protected abstract void EleDisegna3D(XnaEffetti eff, XnaRisorse ris, XnaBase.OpzDisegno opzd);

        /// <summary>
        /// Sfera circoscritta.
        /// </summary>
        protected abstract BoundingSphere EleSferaCircoscritta(XnaRisorse ris);

        /// <summary>
        /// Intersezione elemento e raggio sulla sfera circoscritta: con cc vero il punto è NaN,
        /// altrimenti è il primo punto della sfera lungo il raggio. Senza intersezione il punto
        /// è Vector3.Zero e le informazioni una stringa vuota.
        /// </summary>
        protected virtual bool EleIntersecaRaggio(Ray r, bool cc, XnaRisorse ris, out Vector3 pi, out string ie)
        {
            float? d = (EleHaLimiti ? r.Intersects(EleSferaCircoscritta(ris)) : null);
            if (!d.HasValue)
            {
                pi = Vector3.Zero;
                ie = String.Empty;
                return false;
            }
            pi = (cc ? new Vector3(float.NaN, float.NaN, float.NaN) : r.Position + r.Direction * d.Value);
            ie = InfoStringa;
            return true;
        }

        /// <summary>
        /// Clona.
        /// </summary>
        /// <returns>Il clone.</returns>
        public abstract XnaElemento Clone();
        #endregion

        /// <summary>
        /// Test di uguaglianza: stesso tipo e stessa stringa di informazioni.
        /// </summary>
        /// <param name="obj">Oggetto di confronto.</param>
        /// <returns>True se i due oggetti sono uguali, false altrimenti.</returns>
        public override bool Equals(object obj)
        {
            if (Object.ReferenceEquals(obj, null) || obj.GetType() != GetType())
            {
                return false;
            }
            return m_eis == ((XnaElemento)obj).m_eis;
        }

        /// <summary>
        /// Restituisce il codice hash.
        /// </summary>
        /// <returns>Il codice hash.</returns>
        public override int GetHashCode()
        {
            return GetType().GetHashCode() ^ m_eis.GetHashCode();
        }
    }
}
