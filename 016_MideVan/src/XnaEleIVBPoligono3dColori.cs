using System;
using System.Diagnostics;
using Microsoft.Xna.Framework;
using Microsoft.Xna.Framework.Graphics;

namespace MideVan
{
    // Poligoni 3D a colori.

    /// <summary>
    /// Rappresentazione di un poligono 3D con colori.
    /// </summary>
    public sealed class XnaEleIVBPoligono3dColori : XnaEleIndVerBuffer<XnaBase.VertexPositionNormalColor>
    {
        private G3dPolilinea m_pol;
        private int[] m_ind;
        private Color m_col;
        private bool m_eb;
        private bool m_ab;

        /// <summary>
        /// Triangulates the polygon in 2D and returns indices into the polyline's vertex order.
        /// Returns null for a null polyline, fewer than 3 distinct vertices, or a triangulation
        /// failure.
        /// </summary>
        private static int[] CalcolaIndici(G3dPolilinea pol)
        {
            if (Object.ReferenceEquals(pol, null))
            {
                return null;
            }

            int plan;
            int n = pol.NumVertici;
            // A closed polyline repeats its first point at the end; the copy is dropped so it does
            // not become a zero-length edge.
            if (pol[0] == pol[n - 1])
            {
                --n;
            }

            if (n < 3)
            {
                return null;
            }
            // The normal is taken from vertices 0, n/3 and 2n/3, spread around the outline. With n
            // = 6 that is 0, 2, 4; with n = 3 it is 0, 1, 2.
            G3dVettore w1 = new G3dVettore(pol[0], pol[n / 3]);
            G3dVettore w2 = new G3dVettore(pol[0], pol[(2 * n) / 3]);
            G3dVettore w3 = w1.ProdVett(w2);
            w3.Versore();

            double au = Math.Abs(w3.u);
            double av = Math.Abs(w3.v);
            double aw = Math.Abs(w3.w);

            // The polygon is projected onto the coordinate plane that its normal faces most, so
            // the 2D outline does not collapse into a line. Plan 2 needs |v| strictly largest.
            // Plan 1 needs |u| ≥ |v| and |u| > |w|. Every other case, ties included, uses plan 3.
            plan = 3;
            if (av > au)
            {
                if (av > aw)
                {
                    plan = 2;
                }
            }
            else if (au > aw)
            {
                plan = 1;
            }

            G2dPoligono p2d = new G2dPoligono(n);

            for (int i = 0; i < n; ++i)
            {
                switch (plan)
                {
                    case 1:
                        p2d[i] = new G2dPunto(pol[i].y, pol[i].z);
                        break;

                    case 2:
                        p2d[i] = new G2dPunto(pol[i].x, pol[i].z);
                        break;

                    default:
                        p2d[i] = new G2dPunto(pol[i].x, pol[i].y);
                        break;
                }
            }

            G2dTriPolIndici tpi = new G2dTriPolIndici();
            try
            {
                tpi.Suddividi(p2d);
            }
            catch (Exception excep)
            {
                // Failure is only traced; the element is still built, with null indices.
                Trace.WriteLine(excep.Message);
                return null;
            }

            return tpi.Indici();
        }

        /// <summary>
        /// Default constructor.
        /// </summary>
        public XnaEleIVBPoligono3dColori()
            : this(null, Color.CornflowerBlue, false, false)
        {
        }

        /// <summary>
        /// Costruttore che inizializza tutte le proprietà ad eccezione di ExtraInfoStr
        /// impostata a una stringa vuota.
        /// </summary>
        /// <param name="pol">Polilinea per il poligono da disegnare.</param>
        /// <param name="col">Colore con cui disegnare il poligono.</param>
        /// <param name="eb">Se vero, disegna i contorni del poligono.</param>
        /// <param name="ab">Se vero, abilita blending.</param>
        public XnaEleIVBPoligono3dColori(G3dPolilinea pol, Color col, bool eb, bool ab = false)
            : this(pol, col, eb, ab, String.Empty)
        {
        }

        /// <summary>
        /// Costruttore che inizializza tutte le proprietà.
        /// </summary>
        /// <param name="pol">Polilinea per il poligono da disegnare.</param>
        /// <param name="col">Colore con cui disegnare il poligono.</param>
        /// <param name="eb">Se vero, disegna i contorni del poligono.</param>
        /// <param name="ab">Se vero, abilita blending.</param>
        /// <param name="eis">Stringa di informazioni aggiuntive</param>
        public XnaEleIVBPoligono3dColori(G3dPolilinea pol, Color col, bool eb, bool ab, string eis)
            : base(eis)
        {
            m_pol = pol;
            // Indices are computed once here. Updating returns false, so the buffers built from
            // them are never rebuilt.
            m_ind = CalcolaIndici(pol);
            m_col = col;
            m_eb = eb;
            m_ab = ab;
        }

        /// <summary>
        /// Costruttore di copia.
        /// </summary>
        /// <param name="xe">Oggetto da copiare.</param>
        public XnaEleIVBPoligono3dColori(XnaEleIVBPoligono3dColori xe)
            : base(xe)
        {
            // Polyline and indices are deep-copied so the clone shares no arrays with the source.
            m_pol = (Object.ReferenceEquals(xe.m_pol, null) ? null : xe.m_pol.Clone());
            if (Object.ReferenceEquals(xe.m_ind, null))
            {
                m_ind = null;
            }
            else
            {
                m_ind = new int[xe.m_ind.Length];
                Array.Copy(xe.m_ind, m_ind, m_ind.Length);
            }
            m_col = xe.m_col;
            m_eb = xe.m_eb;
            m_ab = xe.m_ab;
        }

        /// <summary>
        /// Creazione dati buffer.
        /// </summary>
        /// <param name="dev">Dispositivo grafico.</param>
        /// <param name="ris">Risorse grafiche.</param>
        /// <param name="opzd">Opzioni di disegno.</param>
        /// <param name="usage">Uso della memoria riservato per i buffer.</param>
        /// <returns>Informazioni sui buffer.</returns>
        protected override DatiBuffer[] EleIndVerCreaDatiBuffer(GraphicsDevice dev, XnaRisorse ris, XnaBase.OpzDisegno opzd,
            BufferUsage usage)
        {
            // With blending on, XNA expects premultiplied alpha. For example, (255, 0, 0, 128)
            // becomes about (128, 0, 0, 128).
            Color c = (m_ab ? Color.FromNonPremultiplied(m_col.ToVector4()) : m_col);
            VertexBuffer vb;
            IndexBuffer ib;
            int npv;
            int npi;
            XnaBase.BCCreaSupPoligono3d(dev, m_pol, m_ind, c, usage, out vb, out ib, out npv, out npi);
            DatiBuffer[] db = new DatiBuffer[1];
            db[0] = new DatiBuffer();
            db[0].PrimitiveType = PrimitiveType.TriangleList;
            db[0].BaseVertex = 0;
            db[0].MinVertexIndex = 0;
            db[0].NumVertices = npv;
            db[0].StartIndex = 0;
            // npi is used as the triangle count of the list.
            db[0].PrimitiveCount = npi;
            db[0].BufVertexBuffer = vb;
            db[0].BufIndexBuffer = ib;
            // All polyline vertices, closing duplicate included, go through the same RHPunto
            // conversion as the buffer. The sphere therefore matches what is drawn.
            Vector3[] vp = new Vector3[m_pol.NumVertici];
            for (int i = 0; i < m_pol.NumVertici; ++i)
            {
                vp[i] = XnaBase.RHPunto(m_pol[i]);
            }
            db[0].BoundingSphere = XnaBase.CalcolaSferaCircoscrittaBubble(vp, true);
            db[0].Id = String.Empty;
            return db;
        }

        /// <summary>
        /// Crea matrice mondo.
        /// </summary>
        /// <returns>Matrice mondo.</returns>
        protected override Matrix EleIndVerCreaMatriceMondo()
        {
            // Vertices are already in scene coordinates, so no further world transform is applied.
            return Matrix.Identity;
        }

        /// <summary>
        /// Aggiornamento elemento.
        /// </summary>
        /// <param name="tt">Tempo totale.</param>
        /// <param name="dt">Tempo trascorso dall'ultima chiamata.</param>
        /// <returns>True se è necessario ricalcolare la lista dei buffer, 
        /// false altrimenti.</returns>
        protected override bool EleIndVerAggiorna(TimeSpan tt, TimeSpan dt)
        {
            return false;
        }

        /// <summary>
        /// Imposta effetto.
        /// </summary>
        /// <param name="eff">Effetti.</param>
        /// <param name="ris">Risorse grafiche.</param>
        /// <param name="opzd">Opzioni di disegno.</param>
        /// <param name="ind">Indice del gruppo bufer.</param>
        /// <param name="id">Id primitive.</param>
        /// <returns>Il vero tipo dell'effetto impostato.</returns>
        protected override Effect EleIndImpostaEffetto(XnaEffetti eff, XnaRisorse ris, XnaBase.OpzDisegno opzd, int ind, string id)
        {
            // No culling: the polygon shows from both sides whatever the winding produced by the
            // triangulation.
            return eff.EffVertexColor(m_ab, true, CullMode.None);
        }

        /// <summary>
        /// Indica se disegna in ordine secondo lo Z.
        /// </summary>
        protected override int EleIndLivelloRiordino
        {
            // Transparent polygons are drawn in depth order; opaque ones need no reordering.
            get { return (m_ab ? 1 : 0); }
        }

        /// <summary>
        /// Disegna elemento in 3D.
        /// </summary>
        /// <param name="eff">Effetti.</param>
        /// <param name="ris">Risorse grafiche.</param>
        /// <param name="opzd">Opzioni di disegno.</param>
        protected override void EleDisegna3D(XnaEffetti eff, XnaRisorse ris, XnaBase.OpzDisegno opzd)
        {
            base.EleDisegna3D(eff, ris, opzd);
            // The outline is drawn over the fill. The first point is appended at the end to close
            // the loop. If the polyline is already closed, the last segment has zero length.
            if (m_eb && m_pol.NumVertici > 2)
            {
                VertexPositionColor[] vpc = new VertexPositionColor[m_pol.NumVertici + 1];
                for (int i = 0; i < m_pol.NumVertici; ++i)
                {
                    vpc[i] = new VertexPositionColor(XnaBase.RHPunto(m_pol[i]), opzd.ColoreBordo(m_col));
                }
                vpc[vpc.Length - 1] = vpc[0];
                XnaBase.DisegnaWireFramePunti(eff, vpc);
            }
        }

        /// <summary>
        /// Clona.
        /// </summary>
        /// <returns>Il clone.</returns>
        public override XnaElemento Clone()
        {
            return new XnaEleIVBPoligono3dColori(this);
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
            if (!(obj is XnaEleIVBPoligono3dColori))
            {
                return false;
            }
            XnaEleIVBPoligono3dColori xe2 = obj as XnaEleIVBPoligono3dColori;
            // Indices are not compared because they derive from the polyline.
            if (!Object.Equals(m_pol, xe2.m_pol))
            {
                return false;
            }
            if (m_col != xe2.m_col)
            {
                return false;
            }
            if (m_eb != xe2.m_eb)
            {
                return false;
            }
            if (m_ab != xe2.m_ab)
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
            return base.GetHashCode();
        }
    }
}
