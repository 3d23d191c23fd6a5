using System;
using Microsoft.Xna.Framework.Graphics;
using Microsoft.Xna.Framework;

namespace MideVan
{
    // Modelli.

    /// <summary>
    /// Elemento modello XNA.
    /// </summary>
    public sealed class XnaEleModello : XnaElemento
    {
        /// <summary>
        /// Key looked up in ris.Modelli at every draw, bounds query and ray test. A name not found
        /// there makes the element draw nothing and hit nothing.
        /// </summary>
        private string m_mn;
        /// <summary>
        /// May be null, meaning the model is placed by RHMatrice alone.
        /// </summary>
        private XnaTrasformazione m_tr;

        /// <summary>
        /// Default constructor.
        /// </summary>
        public XnaEleModello() : this(String.Empty, null)
        {
        }

        /// <summary>
        /// Costruttore che inizializza tutte le proprietà ad eccezione di ExtraInfoStr
        /// impostata a una stringa vuota.
        /// </summary>
        /// <param name="mn">Nome del modello.</param>
        public XnaEleModello(string mn) : this(mn, null)
        {
        }

        /// <summary>
        /// Costruttore che inizializza tutte le proprietà.
        /// </summary>
        /// <param name="mn">Nome del modello.</param>
        /// <param name="tr">Eventuale trasformazione da applicare al modello.</param>
        public XnaEleModello(string mn, XnaTrasformazione tr) : this(mn, tr, String.Empty)
        {
        }

        /// <summary>
        /// Costruttore che inizializza tutte le proprietà.
        /// </summary>
        /// <param name="mn">Nome del modello.</param>
        /// <param name="tr">Eventuale trasformazione da applicare al modello.</param>
        /// <param name="eis">Stringa di informazioni aggiuntive</param>
        public XnaEleModello(string mn, XnaTrasformazione tr, string eis)
            : base(eis)
        {
            m_mn = mn;
            m_tr = tr;
        }

        /// <summary>
        /// Costruttore di copia.
        /// </summary>
        /// <param name="xe">Oggetto da copiare.</param>
        public XnaEleModello(XnaEleModello xe)
            : base(xe)
        {
            m_mn = xe.m_mn;
            // A null transform stays null. Otherwise it is cloned so that copy and source can be
            // moved independently.
            if (Object.ReferenceEquals(xe.m_tr, null))
            {
                m_tr = null;
                return;
            }
            m_tr = xe.m_tr.Clone();
        }

        /// <summary>
        /// Nome del modello.
        /// </summary>
        public string Nome
        {
            get { return m_mn; }
            set { m_mn = value; }
        }

        /// <summary>
        /// Trasformazione.
        /// </summary>
        public XnaTrasformazione Trasformazione
        {
            get { return m_tr; }
            set { m_tr = value; }
        }

        /// <summary>
        /// Elemento ha limiti?
        /// </summary>
        protected override bool EleHaLimiti
        {
            // Always reports bounds, even when the model name is unknown; in that case
            // EleSferaCircoscritta gives an empty sphere.
            get { return true; }
        }

        /// <summary>
        /// Inizializzazione rappresentazione.
        /// </summary>
        /// <param name="dev">Dispositivo grafico.</param>
        /// <param name="opzd">Opzioni di disegno.</param>
        protected override void EleInizializza(GraphicsDevice dev, XnaBase.OpzDisegno opzd)
        {
        }

        /// <summary>
        /// Creazione risorse grafiche.
        /// </summary>
        /// <param name="dev">Dispositivo grafico.</param>
        /// <param name="ris">Risorse grafiche.</param>
        /// <param name="opzd">Opzioni di disegno.</param>
        protected override void EleCreaRisorse(GraphicsDevice dev, XnaRisorse ris, XnaBase.OpzDisegno opzd)
        {
        }

        /// <summary>
        /// Distruzione risorse grafiche.
        /// </summary>
        protected override void EleDistruggiRisorse()
        {
        }

        /// <summary>
        /// Aggiornamento elemento.
        /// </summary>
        /// <param name="tt">Tempo totale.</param>
        /// <param name="dt">Tempo trascorso dall'ultima chiamata.</param>
        /// <param name="opzd">Opzioni di disegno.</param>
        protected override void EleAggiorna(TimeSpan tt, TimeSpan dt, XnaBase.OpzDisegno opzd)
        {
            // Only the transform changes over time; without one there is nothing to update.
            if (!Object.ReferenceEquals(m_tr, null))
            {
                m_tr.Aggiorna(tt, dt, opzd);
            }
        }

        /// <summary>
        /// Disegna elemento in 2D.
        /// </summary>
        /// <param name="sb">SpriteBatch per il disegno.</param>
        /// <param name="eff">Effetti.</param>
        /// <param name="ris">Risorse XNA.</param>
        /// <param name="opzd">Opzioni di disegno.</param>
        protected override void EleDisegna2D(SpriteBatch sb, XnaEffetti eff,
            XnaRisorse ris, XnaBase.OpzDisegno opzd)
        {
        }

        /// <summary>
        /// Disegna elemento in 3D.
        /// </summary>
        /// <param name="eff">Effetti.</param>
        /// <param name="ris">Risorse grafiche.</param>
        /// <param name="opzd">Opzioni di disegno.</param>
        protected override void EleDisegna3D(XnaEffetti eff, XnaRisorse ris, XnaBase.OpzDisegno opzd)
        {
            XnaModello mod = null;
            // An unknown name is not an error: the element is simply skipped.
            if (!ris.Modelli.Leggi(m_mn, out mod))
            {
                return;
            }
            // XNA multiplies row vectors left to right, so RHMatrice is applied before the
            // transform. Bounds and ray test build the same product so that all three agree.
            Matrix mat = XnaBase.RHMatrice();
            if (!Object.ReferenceEquals(m_tr, null))
            {
                mat = mat * m_tr.M;
            }
            eff.MatriceMondo = mat;
            mod.Disegna3D(eff, ris, opzd);
        }

        /// <summary>
        /// Sfera circoscritta.
        /// </summary>
        /// <param name="ris">Risorse grafiche.</param>
        /// <returns>Sfera circoscritta.</returns>
        protected override BoundingSphere EleSferaCircoscritta(XnaRisorse ris)
        {
            XnaModello mod = null;
            if (!ris.Modelli.Leggi(m_mn, out mod))
            {
                // Default sphere, centre at the origin and radius zero.
                return new BoundingSphere();
            }
            Matrix mat = XnaBase.RHMatrice();
            if (!Object.ReferenceEquals(m_tr, null))
            {
                mat = mat * m_tr.M;
            }
            return mod.SferaCircoscritta().Transform(mat);
        }

        /// <summary>
        /// Intersezione elemento e raggio.
        /// </summary>
        /// <param name="r">Raggio.</param>
        /// <param name="cc">Se vero, ignora la stringa informazioni estese.</param>
        /// <param name="ris">Risorse grafiche.</param>
        /// <param name="pi">Punto intersezione.</param>
        /// <param name="ie">Stringa informazioni estese.</param>
        /// <returns>True se c'è intersezione, false altrimenti.</returns>
        protected override bool EleIntersecaRaggio(Ray r, bool cc, XnaRisorse ris, out Vector3 pi, out string ie)
        {
            XnaModello mod = null;
            if (!ris.Modelli.Leggi(m_mn, out mod))
            {
                pi = Vector3.Zero;
                ie = String.Empty;
                return false;
            }

            // With cc set, the answer comes from the base test alone and the model geometry is not
            // consulted.
            if (cc)
            {
                return base.EleIntersecaRaggio(r, true, ris, out pi, out ie);
            }

            // The base test acts as a prefilter: on a miss the per-triangle model test is skipped.
            if (!base.EleIntersecaRaggio(r, true, ris, out pi, out ie))
            {
                return false;
            }

            Matrix mat = XnaBase.RHMatrice();
            if (!Object.ReferenceEquals(m_tr, null))
            {
                mat = mat * m_tr.M;
            }

            // On a miss, pi and ie are reset below so the out values never carry partial results.
            if (mod.IntersecaRaggio(r, mat, out pi))
            {
                ie = InfoStringa;
                return true;
            }

            pi = Vector3.Zero;
            ie = String.Empty;
            return false;
        }

        /// <summary>
        /// Clona.
        /// </summary>
        /// <returns>Il clone.</returns>
        public override XnaElemento Clone()
        {
            return new XnaEleModello(this);
        }

        /// <summary>
        /// Test di uguaglianza.
        /// </summary>
        /// <param name="obj">Oggetto di confronto.</param>
        /// <returns>True se i due oggetti sono uguali, false altrimenti.</returns>
        public override bool Equals(object obj)
        {
            if (Object.ReferenceEquals(obj, null))
            {
                return false;
            }
            if (!(obj is XnaEleModello))
            {
                return false;
            }
            XnaEleModello xe2 = obj as XnaEleModello;
            // String equality compares by value; two null names count as equal.
            if (m_mn != xe2.m_mn)
            {
                return false;
            }
            // Object.Equals accepts null on either side, so two elements without transform are
            // equal here.
            if (!Object.Equals(m_tr, xe2.m_tr))
            {
                return false;
            }
            return base.Equals(obj);
        }

        /// <summary>
        /// Restituisce il codice hash.
        /// </summary>
        /// <returns>Il codice hash.</returns>
        public override int GetHashCode()
        {
            // Name and transform are left out of the hash, so changing them through the setters
            // does not move the element in a hashed collection.
            return base.GetHashCode();
        }
    }
}
