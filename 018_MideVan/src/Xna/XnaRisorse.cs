using System;
using System.Collections.Generic;
using Microsoft.Xna.Framework;
using Microsoft.Xna.Framework.Graphics;

namespace MideVan
{
    // Risorse grafiche.

    /// <summary>
    /// Risorse grafiche comuni agli elementi di una scena: modelli e texture per nome, carattere
    /// dei testi, texture di un pixel bianco per gli sfondi e coda dei disegni da riordinare.
    /// </summary>
    public sealed class XnaRisorse
    {
        /// <summary>
        /// Insieme di risorse per nome (senza distinzione fra maiuscole e minuscole).
        /// </summary>
        /// <typeparam name="T">Tipo della risorsa.</typeparam>
        public sealed class Insieme<T> where T : class
        {
            private readonly Dictionary<string, T> m_d = new Dictionary<string, T>(StringComparer.OrdinalIgnoreCase);

            /// <summary>
            /// Aggiunge o sostituisce una risorsa.
            /// </summary>
            /// <param name="nome">Nome.</param>
            /// <param name="val">Risorsa.</param>
            public void Aggiungi(string nome, T val)
            {
                m_d[nome] = val;
            }

            /// <summary>
            /// Legge una risorsa.
            /// </summary>
            /// <param name="nome">Nome.</param>
            /// <param name="val">Risorsa, null se non trovata.</param>
            /// <returns>True se trovata, false altrimenti.</returns>
            public bool Leggi(string nome, out T val)
            {
                if (Object.ReferenceEquals(nome, null))
                {
                    val = null;
                    return false;
                }
                return m_d.TryGetValue(nome, out val);
            }
        }

        /// <summary>
        /// Disegno rimandato: livello, distanza dalla camera e azione.
        /// </summary>
        private struct DisegnoRiordinato
        {
            public int Livello;
            public float Distanza;
            public int Ordine;
            public Action Disegno;
        }

        private readonly Insieme<XnaModello> m_mod = new Insieme<XnaModello>();
        private readonly Insieme<Texture2D> m_t2d = new Insieme<Texture2D>();
        private readonly List<DisegnoRiordinato> m_rio = new List<DisegnoRiordinato>();
        private readonly SpriteFont m_font;
        private readonly Texture2D m_pix;

        /// <summary>
        /// Costruttore.
        /// </summary>
        /// <param name="dev">Dispositivo grafico.</param>
        /// <param name="font">Carattere dei testi.</param>
        public XnaRisorse(GraphicsDevice dev, SpriteFont font)
        {
            m_font = font;
            m_pix = new Texture2D(dev, 1, 1);
            m_pix.SetData(new Color[] { Color.White });
        }

        /// <summary>
        /// Modelli per nome.
        /// </summary>
        public Insieme<XnaModello> Modelli
        {
            get { return m_mod; }
        }

        /// <summary>
        /// Texture per nome.
        /// </summary>
        public Insieme<Texture2D> Texture2d
        {
            get { return m_t2d; }
        }

        /// <summary>
        /// Carattere dei testi.
        /// </summary>
        public SpriteFont CarattereTesto
        {
            get { return m_font; }
        }

        /// <summary>
        /// Texture di un pixel bianco (sfondi dei testi).
        /// </summary>
        public Texture2D TexturePixel
        {
            get { return m_pix; }
        }

        /// <summary>
        /// Accoda un disegno da eseguire in DisegnaRiordinati.
        /// </summary>
        /// <param name="liv">Livello di riordino (maggiore di zero).</param>
        /// <param name="dist">Distanza dalla camera.</param>
        /// <param name="dis">Disegno.</param>
        internal void AccodaRiordinato(int liv, float dist, Action dis)
        {
            DisegnoRiordinato d = new DisegnoRiordinato();
            d.Livello = liv;
            d.Distanza = dist;
            d.Ordine = m_rio.Count;
            d.Disegno = dis;
            m_rio.Add(d);
        }

        /// <summary>
        /// Esegue i disegni accodati, per livello crescente e, nello stesso livello, dal più
        /// lontano al più vicino alla camera; poi svuota la coda. Va chiamato dopo il disegno 3D
        /// di tutti gli elementi.
        /// </summary>
        public void DisegnaRiordinati()
        {
            List<DisegnoRiordinato> l = new List<DisegnoRiordinato>(m_rio);
            m_rio.Clear();
            l.Sort((a, b) =>
            {
                if (a.Livello != b.Livello) return a.Livello.CompareTo(b.Livello);
                if (a.Distanza != b.Distanza) return b.Distanza.CompareTo(a.Distanza);
                return a.Ordine.CompareTo(b.Ordine);
            });
            foreach (DisegnoRiordinato d in l)
            {
                d.Disegno();
            }
        }
    }
}
