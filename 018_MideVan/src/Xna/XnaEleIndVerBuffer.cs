using System;
using Microsoft.Xna.Framework;
using Microsoft.Xna.Framework.Graphics;

namespace MideVan
{
    // Elementi con vertex e index buffer.

    /// <summary>
    /// Elemento disegnato da uno o più gruppi di vertex e index buffer con vertici di tipo T.
    /// Le classi derivate creano i dati dei buffer e scelgono l'effetto; questa classe crea,
    /// aggiorna, disegna (subito, o in ordine di distanza tramite XnaRisorse se il livello di
    /// riordino è maggiore di zero) e distrugge i buffer.
    /// </summary>
    /// <typeparam name="T">Tipo dei vertici.</typeparam>
    public abstract class XnaEleIndVerBuffer<T> : XnaElemento where T : struct, IVertexType
    {
        /// <summary>
        /// Dati di un gruppo di buffer e della sua chiamata di disegno.
        /// </summary>
        public sealed class DatiBuffer
        {
            public PrimitiveType PrimitiveType;
            public int BaseVertex;
            public int MinVertexIndex;
            public int NumVertices;
            public int StartIndex;
            public int PrimitiveCount;
            public VertexBuffer BufVertexBuffer;
            public IndexBuffer BufIndexBuffer;
            /// <summary>
            /// Sfera circoscritta ai vertici, prima della matrice mondo.
            /// </summary>
            public BoundingSphere BoundingSphere;
            public string Id;
        }

        private DatiBuffer[] m_db;
        private GraphicsDevice m_dev;
        private XnaRisorse m_ris;

        /// <summary>
        /// Costruttore.
        /// </summary>
        /// <param name="eis">Stringa di informazioni aggiuntive.</param>
        protected XnaEleIndVerBuffer(string eis)
            : base(eis)
        {
        }

        /// <summary>
        /// Costruttore di copia: la copia non ha buffer finché non crea le sue risorse.
        /// </summary>
        /// <param name="xe">Oggetto da copiare.</param>
        protected XnaEleIndVerBuffer(XnaEleIndVerBuffer<T> xe)
            : base(xe)
        {
        }

        #region Metodi delle classi derivate
        /// <summary>
        /// Creazione dati buffer.
        /// </summary>
        protected abstract DatiBuffer[] EleIndVerCreaDatiBuffer(GraphicsDevice dev, XnaRisorse ris,
            XnaBase.OpzDisegno opzd, BufferUsage usage);

        /// <summary>
        /// Crea matrice mondo.
        /// </summary>
        protected abstract Matrix EleIndVerCreaMatriceMondo();

        /// <summary>
        /// Aggiornamento elemento: true se i buffer vanno ricreati.
        /// </summary>
        protected abstract bool EleIndVerAggiorna(TimeSpan tt, TimeSpan dt);

        /// <summary>
        /// Imposta l'effetto per il gruppo di buffer ind (con id) e lo restituisce.
        /// </summary>
        protected abstract Effect EleIndImpostaEffetto(XnaEffetti eff, XnaRisorse ris, XnaBase.OpzDisegno opzd,
            int ind, string id);

        /// <summary>
        /// Livello di riordino: 0 disegna subito, un livello maggiore rimanda il disegno a
        /// XnaRisorse.DisegnaRiordinati, dal più lontano al più vicino.
        /// </summary>
        protected abstract int EleIndLivelloRiordino { get; }

        /// <summary>
        /// Sfera circoscritta prima della matrice mondo (la trasformazione la applica la classe
        /// base): di default l'unione delle sfere dei gruppi di buffer.
        /// </summary>
        protected virtual BoundingSphere EleIndVerCalcolaSferaCircoscritta()
        {
            BoundingSphere bs = new BoundingSphere();
            bool primo = true;
            if (!Object.ReferenceEquals(m_db, null))
            {
                foreach (DatiBuffer db in m_db)
                {
                    bs = (primo ? db.BoundingSphere : BoundingSphere.CreateMerged(bs, db.BoundingSphere));
                    primo = false;
                }
            }
            return bs;
        }
        #endregion

        #region XnaElemento
        /// <summary>
        /// Elemento ha limiti?
        /// </summary>
        protected override bool EleHaLimiti
        {
            get { return true; }
        }

        /// <summary>
        /// Inizializzazione rappresentazione.
        /// </summary>
        protected override void EleInizializza(GraphicsDevice dev, XnaBase.OpzDisegno opzd)
        {
        }

        /// <summary>
        /// Creazione risorse grafiche: crea i buffer.
        /// </summary>
        protected override void EleCreaRisorse(GraphicsDevice dev, XnaRisorse ris, XnaBase.OpzDisegno opzd)
        {
            EleDistruggiRisorse();
            m_dev = dev;
            m_ris = ris;
            m_db = EleIndVerCreaDatiBuffer(dev, ris, opzd, BufferUsage.WriteOnly);
        }

        /// <summary>
        /// Distruzione risorse grafiche: libera i buffer.
        /// </summary>
        protected override void EleDistruggiRisorse()
        {
            if (!Object.ReferenceEquals(m_db, null))
            {
                foreach (DatiBuffer db in m_db)
                {
                    if (!Object.ReferenceEquals(db.BufVertexBuffer, null)) db.BufVertexBuffer.Dispose();
                    if (!Object.ReferenceEquals(db.BufIndexBuffer, null)) db.BufIndexBuffer.Dispose();
                }
            }
            m_db = null;
        }

        /// <summary>
        /// Aggiornamento elemento: ricrea i buffer se la classe derivata lo chiede.
        /// </summary>
        protected override void EleAggiorna(TimeSpan tt, TimeSpan dt, XnaBase.OpzDisegno opzd)
        {
            if (EleIndVerAggiorna(tt, dt) && !Object.ReferenceEquals(m_dev, null))
            {
                EleCreaRisorse(m_dev, m_ris, opzd);
            }
        }

        /// <summary>
        /// Disegna elemento in 2D: niente.
        /// </summary>
        protected override void EleDisegna2D(SpriteBatch sb, XnaEffetti eff, XnaRisorse ris, XnaBase.OpzDisegno opzd)
        {
        }

        /// <summary>
        /// Disegna elemento in 3D.
        /// </summary>
        protected override void EleDisegna3D(XnaEffetti eff, XnaRisorse ris, XnaBase.OpzDisegno opzd)
        {
            Matrix mm = EleIndVerCreaMatriceMondo();
            eff.MatriceMondo = mm;
            if (Object.ReferenceEquals(m_db, null))
            {
                return;
            }
            int liv = EleIndLivelloRiordino;
            for (int i = 0; i < m_db.Length; i++)
            {
                DatiBuffer db = m_db[i];
                if (Object.ReferenceEquals(db.BufVertexBuffer, null) || Object.ReferenceEquals(db.BufIndexBuffer, null) ||
                    db.PrimitiveCount <= 0)
                {
                    continue;
                }
                if (liv <= 0)
                {
                    DisegnaBuffer(eff, ris, opzd, i, db, mm);
                }
                else
                {
                    int ind = i;
                    float d = Vector3.Distance(eff.PosizioneCamera, db.BoundingSphere.Transform(mm).Center);
                    ris.AccodaRiordinato(liv, d, () => DisegnaBuffer(eff, ris, opzd, ind, db, mm));
                }
            }
        }

        /// <summary>
        /// Disegna un gruppo di buffer.
        /// </summary>
        private void DisegnaBuffer(XnaEffetti eff, XnaRisorse ris, XnaBase.OpzDisegno opzd, int ind, DatiBuffer db,
            Matrix mm)
        {
            eff.MatriceMondo = mm;
            Effect e = EleIndImpostaEffetto(eff, ris, opzd, ind, db.Id);
            GraphicsDevice dev = eff.Dispositivo;
            dev.SetVertexBuffer(db.BufVertexBuffer);
            dev.Indices = db.BufIndexBuffer;
            foreach (EffectPass p in e.CurrentTechnique.Passes)
            {
                p.Apply();
                dev.DrawIndexedPrimitives(db.PrimitiveType, db.BaseVertex, db.MinVertexIndex, db.NumVertices,
                    db.StartIndex, db.PrimitiveCount);
            }
        }

        /// <summary>
        /// Sfera circoscritta in coordinate mondo.
        /// </summary>
        protected override BoundingSphere EleSferaCircoscritta(XnaRisorse ris)
        {
            return EleIndVerCalcolaSferaCircoscritta().Transform(EleIndVerCreaMatriceMondo());
        }
        #endregion
    }
}
