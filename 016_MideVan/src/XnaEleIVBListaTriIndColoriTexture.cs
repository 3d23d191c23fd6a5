using System;
using Microsoft.Xna.Framework;
using Microsoft.Xna.Framework.Graphics;

namespace MideVan
{
    /// <summary>
    /// Classe che crea un elemento grafico (XnaElemento) gestendo una lista di triangoli definita nel seguente modo:
    ///   - punti: array di punti 3D (VertexPosition[])
    ///   - colori: array di colori (Color[]), ciascun colore corrisponde a uno dei punti
    ///   - coordinate texture: array di coordinate 2d (Vector2[]), ciascuna coordinata corrisponde a uno dei punti
    ///   - indici dei triangoli: array di indici (uint[]), ciascun indice corrisponde a un punto e a un punto della lista
    ///                           che forma il triangolo
    /// </summary>
    public sealed class XnaEleIVBListaTriIndColoriTexture : XnaEleIndVerBuffer<XnaBase.VertexPositionNormalColorTexture>
    {
        #region Members

        //Dati dei triangoli
        DatiTriangoli m_vi;

        //Prospetto cullmode
        Microsoft.Xna.Framework.Graphics.CullMode m_cm;

        //Address mode
        TextureAddressMode? m_tam;

        //Alpha blend
        bool m_ab;

        //Edge
        bool m_eb;
        #endregion

        #region Constructors
        /// <summary>
        /// Crea la classe da un quadrilatero nello spazio 3d
        /// </summary>
        /// <param name="p0">Punto</param>
        /// <param name="p1">Punto</param>
        /// <param name="p2">punto</param>
        /// <param name="p3">punto</param>
        /// <param name="col">Colore</param>
        /// <param name="t2d">Texture 2D</param>
        /// <param name="cm">CullMode triangoli</param>
        /// <param name="tam">Address mode</param>
        /// <param name="ab">Alpha blend</param>
        /// <param name="eb">Edge</param>
        /// <param name="eis">Stringa altre informazioni generiche</param>
        /// <returns>XnaElemento</returns>
        static public XnaEleIVBListaTriIndColoriTexture CreaDaQuadrilatero(G3dPunto p0,
                                                                           G3dPunto p1,
                                                                           G3dPunto p2,
                                                                           G3dPunto p3,
                                                                           Color col,
                                                                           string t2d,
                                                                           CullMode cm,
                                                                           TextureAddressMode? tam,
                                                                           bool ab,
                                                                           bool eb,
                                                                           string eis)
        {
            //Punti
            G3dPunto[] pt = null;
            //Triangoli con colore prefissato
            Color[] ct = null;
            //Coordinate texture
            G2dPunto[] tc = null;
            //Vettore indici
            uint[] it = null;

            //Creo i punti
            XnaBase.BCPuntiQuadrilatero(p0, p1, p2, p3, col, out pt, out ct, out tc, out it);

            //Restituisco la stessa cosa
            return new XnaEleIVBListaTriIndColoriTexture(pt, ct, tc, it, t2d, cm, tam, ab, eb, eis);
        }

        ///<summary>
        ///Crea la classe da un quadrilatero nello spazio 3d con indici su coordinate U e V incrementali per n1 e n2 volte 
        ///(in tal caso sono necessari n1 x n2 quadrilateri)
        ///</summary>
        ///<param name="p0">Punto</param>
        ///<param name="p1">Punto</param>
        ///<param name="p2">punto</param>
        ///<param name="p3">punto</param>
        ///<param name="aftx">A false rappresenta gli indici delle texture coordinate sulla sup I,J o sulla sup r,s 
        /// se A true sulla sup I,K oppure r,t</param>
        ///<param name="n1">numerosità su I (o r)</param>
        ///<param name="n2">numerosità su J (s) se aftx false oppure K (t) se aftx true</param>
        ///<param name="col">Colore</param>
        ///<param name="t2d">Texture 2D</param>
        ///<param name="cm">CullMode triangoli</param>
        ///<param name="tam">Address mode</param>
        ///<param name="ab">Alpha blend</param>
        ///<param name="eb">Edge</param>
        ///<param name="eis">Stringa altre informazioni generiche</param>
        ///<returns>XnaElemento</returns>
        static public XnaEleIVBListaTriIndColoriTexture CreaDaQuadrilatero(G3dPunto p0,
                                                                   G3dPunto p1,
                                                                   G3dPunto p2,
                                                                   G3dPunto p3,
                                                                   int n1,
                                                                   int n2,
                                                                   bool aftx,
                                                                   Color col,
                                                                   string t2d,
                                                                   CullMode cm,
                                                                   TextureAddressMode? tam,
                                                                   bool ab,
                                                                   bool eb,
                                                                   string eis)
        {
            //Punti
            G3dPunto[] pt = null;
            //Triangoli con colore prefissato
            Color[] ct = null;
            //Coordinate texture
            G2dPunto[] tc = null;
            //Vettore indici
            uint[] it = null;

            //Creo i punti
            XnaBase.BCPuntiQuadrilatero(p0, p1, p2, p3, n1,n2,aftx,col, out pt, out ct, out tc, out it);

            //Restituisco la stessa cosa
            return new XnaEleIVBListaTriIndColoriTexture(pt, ct, tc, it, t2d, cm, tam, ab, eb, eis);
        }


        /// <summary>
        /// Crea la classe da puntamento di un punto su 3d polilinea
        /// </summary>
        /// <param name="pt0">Punto iniziale</param>
        /// <param name="pol">Polilinea 3d</param>
        /// <param name="colpt">Colore punti</param>
        /// <param name="colpol">Colore polilinea</param>
        /// <param name="invtri">Per invertire la faccia dei triangoli</param>
        /// <param name="t2d">Texture 2d</param>
        /// <param name="cm">CullMode triangoli</param>
        /// <param name="tam">Address mode</param>
        /// <param name="ab">Alpha blend</param>
        /// <param name="eb">Edge</param>
        /// <param name="eis">Stringa altre informazioni generiche</param>
        /// <returns>XnaElemento</returns>
        static public XnaEleIVBListaTriIndColoriTexture CreaDaSupPoli3dPunto(G3dPunto pt0,
                                                                             G3dPolilinea pol,
                                                                             Color colpt,
                                                                             Color colpol,
                                                                             bool invtri,
                                                                             string t2d,
                                                                             CullMode cm,
                                                                             TextureAddressMode? tam,
                                                                             bool ab,
                                                                             bool eb,
                                                                             string eis)
        {
            //Punti
            G3dPunto[] pt = null;
            //Triangoli con colore prefissato
            Color[] ct = null;
            //Coordinate texture
            G2dPunto[] tc = null;
            //Vettore indici
            uint[] it = null;

            //Creo
            XnaBase.BCPuntiSupPoli3dPunto(pt0, pol, colpt, colpol, invtri, out pt, out ct, out tc, out it);

            //Restituisco la stessa cosa
            return new XnaEleIVBListaTriIndColoriTexture(pt, ct, tc, it, t2d, cm, tam, ab, eb, eis);
        }


        /// <summary>
        /// Crea la classe da poli Poli3d collegate
        /// Le polilineee devono avere lo stesso numero di punti e sono collegate
        /// </summary>
        /// <param name="pol0">Polilinea 3d</param>
        /// <param name="pol1">Polilinea 3d</param>
        /// <param name="col0">Colore polilinea sulla pol0</param>
        /// <param name="col1">Colore polilinea sulla pol1</param>
        /// <param name="nl">Numero linee interne</param>
        /// <param name="t2d">Texture 2d</param>
        /// <param name="cm">CullMode triangoli</param>
        /// <param name="tam">Address mode</param>
        /// <param name="ab">Alpha blend</param>
        /// <param name="eb">Edge</param>
        /// <param name="eis">Stringa altre informazioni generiche</param>
        /// <returns>XnaElemento</returns>
        static public XnaEleIVBListaTriIndColoriTexture CreaDaPoli3dCollegate(G3dPolilinea pol0,
                                                                              G3dPolilinea pol1,
                                                                              Color col0,
                                                                              Color col1,
                                                                              int nl,
                                                                              string t2d,
                                                                              CullMode cm,
                                                                              TextureAddressMode? tam,
                                                                              bool ab,
                                                                              bool eb,
                                                                              string eis)
        {
            //Punti
            G3dPunto[] pt = null;
            //Triangoli con colore prefissato
            Color[] ct = null;
            //Coordinate texture
            G2dPunto[] tc = null;
            //Vettore indici
            uint[] it = null;

            //Creo
            XnaBase.BCPuntiPoli3dCollegate(pol0, pol1, col0, col1, nl, out pt, out ct, out tc, out it);

            //Restituisco la stessa cosa
            return new XnaEleIVBListaTriIndColoriTexture(pt, ct, tc, it, t2d, cm, tam, ab, eb, eis);
        }

        /// <summary>
        /// Crea la superficie da parallelepipedo costituita da due Poli3d chiuse collagete
        /// </summary>
        /// <param name="pol0">Polilinea 3d</param>
        /// <param name="pol1">Polilinea 3d</param>
        /// <param name="col0">Colore polilinea sulla pol0</param>
        /// <param name="col1">Colore polilinea sulla pol1</param>
        /// <param name="t2d">Texture 2d</param>
        /// <param name="cm">CullMode triangoli</param>
        /// <param name="tam">Address mode</param>
        /// <param name="ab">Alpha blend</param>
        /// <param name="eb">Edge</param>
        /// <param name="eis">Stringa altre informazioni generiche</param>
        /// <returns>XnaElemento</returns>
        static public XnaEleIVBListaTriIndColoriTexture CreaDaSupParallelepipedo(G3dPolilinea pol0,
                                                                                 G3dPolilinea pol1,
                                                                                 Color col0,
                                                                                 Color col1,
                                                                                 string t2d,
                                                                                 CullMode cm,
                                                                                 TextureAddressMode? tam,
                                                                                 bool ab,
                                                                                 bool eb,
                                                                                 string eis)
        {
            //Punti
            G3dPunto[] pt = null;
            //Triangoli con colore prefissato
            Color[] ct = null;
            //Coordinate texture
            G2dPunto[] tc = null;
            //Vettore indici
            uint[] it = null;

            //Creo
            XnaBase.BCPuntiSupParallelepipedo(pol0, pol1, col0, col1, out pt, out ct, out tc, out it);

            //Restituisco la stessa cosa
            return new XnaEleIVBListaTriIndColoriTexture(pt, ct, tc, it, t2d, cm, tam, ab, eb, eis);
        }

        /// <summary>
        /// Costruttore vuoto
        /// </summary>
        public XnaEleIVBListaTriIndColoriTexture() : this(new G3dPunto[] { }, new Color[] { }, new G2dPunto[] { }, new uint[] { }, String.Empty,
                                                          CullMode.None, null, false, false) {}

        /// <summary>
        /// Crea la classe specificando i vertici, i colori, le coordinate texture e gli indici
        /// </summary>
        /// <param name="pt">Vertici</param>
        /// <param name="ct">Colore</param>
        /// <param name="tc">Coordinate texture</param>
        /// <param name="it">Indici</param>
        /// <param name="t2d">Texture 2D</param>
        /// <param name="cm">CullMode triangoli</param>
        /// <param name="tam">Address mode</param>
        /// <param name="ab">Alpha blend</param>
        /// <param name="eb">Edge</param>
        public XnaEleIVBListaTriIndColoriTexture(G3dPunto[] pt, 
                                                 Color[] ct,
                                                 G2dPunto[] tc,
                                                 uint[] it,
                                                 string t2d,
                                                 CullMode cm,
                                                 TextureAddressMode? tam,
                                                 bool ab,
                                                 bool eb) : this(pt, ct, tc, it, t2d, cm, tam, ab, eb, String.Empty) { }


        /// <summary>
        /// Crea la classe specificando i vertici, i colori, le coordinate texture e gli indici
        /// </summary>
        /// <param name="pt">Vertici</param>
        /// <param name="ct">Colore</param>
        /// <param name="tc">Coordinate texture</param>
        /// <param name="it">Indici</param>
        /// <param name="t2d">Texture 2D</param>
        /// <param name="cm">CullMode triangoli</param>
        /// <param name="tam">Address mode</param>
        /// <param name="ab">Alpha blend</param>
        /// <param name="eb">Edge</param>
        /// <param name="eis">Stringa altre informazioni generiche</param>
        public XnaEleIVBListaTriIndColoriTexture(G3dPunto[] pt, 
                                                 Color[] ct,
                                                 G2dPunto[] tc,
                                                 uint[] it, 
                                                 string t2d,
                                                 CullMode cm,
                                                 TextureAddressMode? tam,
                                                 bool ab,
                                                 bool eb,
                                                 string eis) : base(eis)
        {
            //Dati
            m_vi = new DatiTriangoli(pt, ct, tc, it, t2d);
            //Cullmode
            m_cm = cm;
            //Texture address
            m_tam = tam;
            //Alpha blend
            m_ab = ab;
            //Edge
            m_eb = eb;
        }


        /// <summary>
        /// Crea la classe copiandola da un'altra di pari tipo
        /// </summary>
        /// <param name="xe">Elemento da copiare</param>
        public XnaEleIVBListaTriIndColoriTexture(XnaEleIVBListaTriIndColoriTexture xe) : base(xe)
        {
            //Dati
            m_vi = new DatiTriangoli(xe.m_vi);
            //Cullmode
            m_cm = xe.m_cm;
            //Texture address
            m_tam = xe.m_tam;
            //Alpha blend
            m_ab = xe.m_ab;
            //Edge
            m_eb = xe.m_eb;
        }
        #endregion

        #region Methods
        /// <summary>
        /// Crea effettivamente i dati dell'elemento e restituisce un array DatiBuffer (vedi classe XnaEleIndVerBuffer<T>)
        /// </summary>
        /// <param name="dev">GraphicsDevice</param>
        /// <param name="ris">XnaRisorse</param>
        /// <param name="opzd">Opzioni di disegno</param>
        /// <param name="usage">Buffer usage</param>
        /// <returns>Dati del buffer</returns>
        protected override XnaEleIndVerBuffer<XnaBase.VertexPositionNormalColorTexture>.DatiBuffer[] EleIndVerCreaDatiBuffer(GraphicsDevice dev, 
                                                                                                                    XnaRisorse ris,
                                                                                                                    XnaBase.OpzDisegno opzd, 
                                                                                                                    BufferUsage usage)
        {
            //Creo i colori se da texture
            if (Object.ReferenceEquals(m_vi.Colori, null))
            {
                //Texture
                Texture2D t2d = null;
                // The texture is looked up only when a name is set. A null or empty name leaves
                // t2d null, so the mesh falls back to plain vertex colours.
                if (!String.IsNullOrEmpty(m_vi.Texture))
                {
                    ris.Texture2d.Leggi(m_vi.Texture, out t2d);
                }

                //Se vuota creo colori da opzd
                if (Object.ReferenceEquals(t2d, null))
                {
                    // Runs only when no colours were supplied and no texture could be read. Every
                    // vertex gets the same opzd.ColoreBordi. The array is stored back into m_vi,
                    // so later buffer rebuilds skip this block and keep these colours even if the
                    // texture becomes readable afterwards.
                    m_vi.Colori = new Color[m_vi.Vertici.Length];
                    for(int i = 0; i < m_vi.Vertici.Length; i++)
                    {
                        m_vi.Colori[i] = opzd.ColoreBordi;
                    }
                }
                //Altrimenti da texture
                else
                {
                    // One texture coordinate per entry of Coordinate. The colours returned by
                    // LeggiColori are stored in m_vi and then read per vertex below, so they must
                    // have at least as many entries as Vertici.
                    Vector2[] coord = new Vector2[m_vi.Coordinate.Length];
                    for(int i = 0; i < m_vi.Coordinate.Length; i++)
                    {
                        coord[i] = XnaBase.TexPunto(m_vi.Coordinate[i]);
                    }
                    //Creo in base al colore texture
                    m_vi.Colori = XnaBase.LeggiColori(t2d, coord);
                }
            }

            //Creo l'array di vertici
            XnaBase.VertexPositionNormalColorTexture[] vert = new XnaBase.VertexPositionNormalColorTexture[m_vi.Vertici.Length];
            // Colori and Coordinate are indexed by the vertex index here. Each must hold at least
            // Vertici.Length entries, or this loop throws IndexOutOfRangeException.
            for (int i = 0; i < vert.Length; i++)
            {
                vert[i].Position = XnaBase.RHPunto(m_vi.Vertici[i]);
                // With alpha blend on, the stored colour is treated as non-premultiplied and
                // converted to premultiplied. For example, (255,0,0,128) becomes about
                // (128,0,0,128). Without alpha blend the colour is passed through unchanged.
                vert[i].Color = m_ab ? Color.FromNonPremultiplied(m_vi.Colori[i].ToVector4()) : m_vi.Colori[i];
                // The coordinates are narrowed to float, so very large or very precise values lose
                // precision.
                vert[i].TextureCoordinate = new Vector2(Convert.ToSingle(m_vi.Coordinate[i].x), Convert.ToSingle(m_vi.Coordinate[i].y));
            }

            //Calcolo le perpendicolari
            XnaBase.CalcolaPerpendicolari(vert, m_vi.Indici);

            //Creo il vertex buffer
            VertexBuffer vbf = new VertexBuffer(dev, XnaBase.VertexPositionNormalColorTexture.VertexDeclaration, vert.Length, usage);
            // The vertex buffer is sized exactly to vert, so vertices and indices must be
            // consistent before this call.
            vbf.SetData(vert);

            //Ora creo l'index buffer
            IndexBuffer ibf = new IndexBuffer(dev, typeof(uint), m_vi.Indici.Length, usage);
            // Indices are uploaded as 32-bit uint values, which XNA 4.0 accepts only on the HiDef
            // graphics profile.
            ibf.SetData(m_vi.Indici);

            //Creo l'array
            XnaEleIndVerBuffer<XnaBase.VertexPositionNormalColorTexture>.DatiBuffer[] db = new XnaEleIndVerBuffer<XnaBase.VertexPositionNormalColorTexture>.DatiBuffer[1];
            db[0] = new XnaEleIndVerBuffer<XnaBase.VertexPositionNormalColorTexture>.DatiBuffer();
            db[0].PrimitiveType = PrimitiveType.TriangleList;
            db[0].BaseVertex = 0;
            db[0].MinVertexIndex = 0;
            db[0].NumVertices = vert.Length;
            db[0].StartIndex = 0;
            // Integer division drops any trailing one or two indices. For example, 7 indices give
            // 2 triangles.
            db[0].PrimitiveCount = m_vi.Indici.Length / 3;
            db[0].BufVertexBuffer = vbf;
            db[0].BufIndexBuffer = ibf;

            //Sfera
            db[0].BoundingSphere = EleIndVerCalcolaSferaCircoscritta();

            //Nessun id per un array
            db[0].Id = String.Empty;

            //Restituisco
            return db;
        }

        /// <summary>
        /// Calcola la sfera di delimitazione: l'utilizzatore NON deve transformare i punti
        /// </summary>
        /// <returns>BoundingSphere</returns>
        protected override BoundingSphere EleIndVerCalcolaSferaCircoscritta()
        {
            //Aggiorno il mio array di punti
            Vector3[] pt = new Vector3[m_vi.Vertici.Length];
            // The sphere is built from the raw vertices with no world transform. This is
            // consistent only because EleIndVerCreaMatriceMondo returns the identity.
            for (int i = 0; i < m_vi.Vertici.Length; i++)
            {
                pt[i] = XnaBase.RHPunto(m_vi.Vertici[i]);
            }

            //Calcolo sfera
            return XnaBase.CalcolaSferaCircoscrittaBubble(pt, true);
        }

        /// <summary>
        /// Crea la matrice mondo per L'elemento (da uitilizzare dell'elemento grafico XnaEleIndVerBuffer<T>)
        /// </summary>
        /// <returns>Matrice mondo</returns>
        protected override Matrix EleIndVerCreaMatriceMondo()
        {
            // Identity means the vertices are already in world coordinates. The bounding sphere
            // and the ray test both rely on this; a different matrix would require transforming
            // both.
            return Matrix.Identity;
        }

        /// <summary>
        /// Per richiedere un aggiornamento interno dell'elemento grafico
        /// </summary>
        /// <param name="tt">Tempo totale da inizio applicazione</param>
        /// <param name="dt">Differenza di tempo dall'ultimo disegno</param>
        /// <returns>True se l'elemento è stato aggiornato da quest'ultima chiamata, false se non aggiornato</returns>
        protected override bool EleIndVerAggiorna(TimeSpan tt, TimeSpan dt)
        {
            // The geometry never changes over time, so the element never reports itself as
            // updated.
            return false;
        }

        /// <summary>
        /// Restituisce l'effetto necessario all' elemento
        /// </summary>
        /// <param name="eff">XnaEffetti</param>
        /// <param name="ris">XnaRisorse</param>
        /// <param name="opzd">Opzioni di disegno</param>
        /// <param name="ind">Indice di gruppo (per le sottoclassi XnaEleIndVerBuffer)</param>
        /// <param name="id">Id di gruppo (per le sottoclassi XnaEleIndVerBuffer)</param>
        /// <returns>Effetto</returns>
        protected override Effect EleIndImpostaEffetto(XnaEffetti eff, XnaRisorse ris, XnaBase.OpzDisegno opzd, int ind, string id)
        {
            //Effetto di restituzione
            Effect e = null;

            //Texture
            Texture2D t2d = null;
            // The same texture lookup as in buffer creation is repeated at every effect request.
            // When the texture is missing, the element drops to vertex colours, and no address
            // mode is used.
            if (!String.IsNullOrEmpty(m_vi.Texture))
            {
                ris.Texture2d.Leggi(m_vi.Texture, out t2d);
            }

            //Per no texture
            if (Object.ReferenceEquals(t2d, null))
            {
                // Without a texture, the colours baked into the vertex buffer are used. The
                // culling mode and alpha blend flag pass through unchanged.
                e = eff.EffVertexColor(m_ab, true, m_cm);
            }
            //In presenza di texture restituisco quello della texture
            else
            {
                //Restituisco la trasparenza da texture (in realtà è colore puro)
                e = eff.EffVertexTexture(m_ab, true, m_cm, t2d, 1.0f, m_tam ?? TextureAddressMode.Mirror);
            }
            //Restituisco
            return e;
        }

        /// <summary>
        /// Intero che specifica il livello di ordinamento dell'elemento
        /// (vedi classe XnaRisorse) dipendente dalle caratteristiche dell'elemento
        /// </summary>
        protected override int EleIndLivelloRiordino
        {
            get
            {
                // Alpha-blended elements get ordering level 1 and opaque ones level 0, so the two
                // kinds are sorted separately by XnaRisorse.
                if (m_ab == false)
                {
                    return 0;
                }
                else
                {
                    return 1;
                }
            }
        }

        /// <summary>
        /// Disegna effettivamente l'elemento in 3D
        /// </summary>
        /// <param name="eff">XnaEffetti</param>
        /// <param name="ris">Risorse</param>
        /// <param name="opzd">Opzioni di disegno</param>
        protected override void EleDisegna3D(XnaEffetti eff, XnaRisorse ris, XnaBase.OpzDisegno opzd)
        {
            //Disegno anzitutto la superficie
            base.EleDisegna3D(eff, ris, opzd);

            //Disegno poi i bordi se necessario
            if (m_eb == true)
            {
                //Record per il disegno
                VertexPositionColor[] vpc = new VertexPositionColor[4];
                // The condition i + 2 < Length stops at the last complete triple, so a trailing
                // incomplete triangle gets no edge lines. Each triangle is drawn as a closed
                // four-point line strip.
                for (int i = 0; i + 2 < m_vi.Indici.Length; i += 3)
                {
                    vpc[0].Position = XnaBase.RHPunto(m_vi.Vertici[m_vi.Indici[i]]);
                    vpc[0].Color = opzd.ColoreBordo(m_vi.Colori[m_vi.Indici[i]]);
                    vpc[1].Position = XnaBase.RHPunto(m_vi.Vertici[m_vi.Indici[i + 1]]);
                    vpc[1].Color = opzd.ColoreBordo(m_vi.Colori[m_vi.Indici[i + 1]]);
                    vpc[2].Position = XnaBase.RHPunto(m_vi.Vertici[m_vi.Indici[i + 2]]);
                    vpc[2].Color = opzd.ColoreBordo(m_vi.Colori[m_vi.Indici[i + 2]]);
                    // The fourth point repeats the first to close the triangle outline.
                    vpc[3].Position = vpc[0].Position;
                    vpc[3].Color = vpc[0].Color;

                    //Disegno
                    XnaBase.DisegnaWireFramePunti(eff, vpc);
                }
            }
        }

        /// <summary>
        /// Controlla l'intersezione dell'elemento grafico con un raggio (specificato in coordinate mondo)
        /// </summary>
        /// <param name="r">Raggio in coordinate mondo</param>
        /// <param name="cc">False (default) consente la restituzione del punto (o più punti se ContainsPoint del singolo XnaEleIntersezioneRaggio lo abilita).
        ///                  True punto corda ossia interno</param>
        /// <param name="ris">XnaRisorse</param>
        /// <param name="pi">Punto di intersezione (Vector3.Zero) se non inseresecato (NAN) se inserito e cc true</param>
        /// <param name="ie">Informazioni elemento intersecato (stringa vuota se non intersecato) eventuali informazioni aggiuntive su elementi interni gruppati dtop formattate in XML</param>
        /// <returns>True intersecato false altrimenti</returns>
        protected override bool EleIntersecaRaggio(Ray r, bool cc, XnaRisorse ris, out Vector3 pi, out string ie)
        {
            //Se non ho triangoli non sono intersecato
            if (m_vi.Indici.Length <= 0)
            {
                // With no indices there is nothing to hit. The outputs are set to the documented
                // "not intersected" values.
                pi = Vector3.Zero;
                ie = String.Empty;
                return false;
            }

            //Se punto corda non intersecato
            if (cc == true)
            {
                // With cc true, the result comes entirely from the base bounding test; triangles
                // are not checked.
                return base.EleIntersecaRaggio(r, true, ris, out pi, out ie);
            }

            //Se non superiore ai limiti non sono intersecato
            if (base.EleIntersecaRaggio(r, true, ris, out pi, out ie) == false)
            {
                // The base bounding test acts as a coarse pre-check. Only rays passing it are
                // tested triangle by triangle.
                return false;
            }

            //Se intersecato allora controllo ossia guardo triplette di punti che vengono indicate
            //dalla mesh
            Matrix mmts = EleIndVerCreaMatriceMondo();

            // The first triangle hit in index order is returned, which need not be the hit nearest
            // the ray origin.
            for (int i = 0; i < m_vi.Indici.Length; i += 3)
            {
                //I tre punti
                Vector3 p0 = Vector3.Transform(XnaBase.RHPunto(m_vi.Vertici[m_vi.Indici[i]]), mmts);
                Vector3 p1 = Vector3.Transform(XnaBase.RHPunto(m_vi.Vertici[m_vi.Indici[i + 1]]), mmts);
                Vector3 p2 = Vector3.Transform(XnaBase.RHPunto(m_vi.Vertici[m_vi.Indici[i + 2]]), mmts);

                //Verifico l'intersezione del raggio con il triangolo in funzione della faccia
                float? di = XnaBase.IntersecaRaggioTriangolo(r, p0, p1, p2);

                if (di.HasValue == true)
                {
                    //Restituisco il punto di intersezione e le informazioni disponibili
                    pi = r.Position + (r.Direction * di.Value);
                    // On a hit, the returned information is the element's own InfoStringa.
                    ie = InfoStringa;
                    return true;
                }
            }

            //Se esco di qui non ho intersecato
            pi = Vector3.Zero;
            ie = String.Empty;
            return false;

        }

        /// <summary>
        /// Clona l'Oggetto indicato
        /// </summary>
        /// <returns>XnaElemento</returns>
        public override XnaElemento Clone()
        {
            // Copy through the copy constructor, so the triangle arrays are duplicated rather than
            // shared.
            return new XnaEleIVBListaTriIndColoriTexture(this);
        }
        #endregion

        #region Other
        /// <summary>
        /// Verifica che un altro oggetto sia uguale a questo
        /// </summary>
        /// <param name="obj">Oggetto da controllare</param>
        /// <returns>True o False</returns>
        override public Boolean Equals(Object obj)
        {
            if (Object.ReferenceEquals(obj, null))
            {
                return false;
            }
            if (!(obj is XnaEleIVBListaTriIndColoriTexture))
            {
                return false;
            }

            XnaEleIVBListaTriIndColoriTexture s = obj as XnaEleIVBListaTriIndColoriTexture;

            //Dati triangoli
            if (!Object.Equals(m_vi, s.m_vi))
            {
                return false;
            }

            //Cull mode
            if (m_cm != s.m_cm)
            {
                // The texture address mode check below treats null as different from any set
                // value, including one equal to 0.
                return false;
            }

            //Texture address mode
            if ((m_tam ?? 0) != (s.m_tam ?? 0) || m_tam.HasValue != s.m_tam.HasValue)
            {
                return false;
            }

            //Alpha blend
            if (m_ab != s.m_ab)
            {
                return false;
            }

            //Edge
            if (m_eb != s.m_eb)
            {
                return false;
            }

            // All local fields match, so the final answer depends on the base element data.
            return base.Equals(obj);
        }

        /// <summary>
        /// Calcola l'hash code dell'oggetto
        /// </summary>
        /// <returns>Hash code</returns>
        override public int GetHashCode()
        {
            // The hash comes from the base only. This stays consistent with Equals as long as
            // equal base data gives equal base hashes.
            return base.GetHashCode();
        }
        #endregion

        #region Nested
        /// <summary>
        /// Classe per gestire dati dei triangoli
        /// </summary>
        sealed internal class DatiTriangoli
        {
            //Dati
            G3dPunto[] m_pt;
            Color[] m_ct;
            G2dPunto[] m_tc;
            uint[] m_it;
            string m_t2d;
            /// <summary>
            /// The empty data set has zero vertices and indices and an empty texture name.
            /// </summary>
            internal DatiTriangoli() : this(new G3dPunto[]{}, new Color[]{}, new G2dPunto[]{}, new uint[]{},String.Empty){}
            internal DatiTriangoli(G3dPunto[] pt, Color[] ct, G2dPunto[] tc, uint[] it, string t2d)
            {
                // The arrays are stored by reference, not copied. Later changes to the caller's
                // arrays, or the later assignment of Colori, are seen by this object.
                m_pt = pt;
                m_ct = ct;
                m_tc = tc;
                m_it = it;
                m_t2d = t2d;
            }
            internal DatiTriangoli(DatiTriangoli xe)
            {
                // Deep copy of the arrays. Vertici, Coordinate and Indici must not be null here;
                // Colori may be null, as it is before the colours are derived from the texture or
                // from defaults.
                m_pt = new G3dPunto[xe.m_pt.Length];
                for (int i = 0; i < xe.m_pt.Length; i++) m_pt[i] = xe.m_pt[i];
                if (!Object.ReferenceEquals(xe.m_ct, null))
                {
                    m_ct = new Color[xe.m_ct.Length];
                    for (int i = 0; i < xe.m_ct.Length; i++) m_ct[i] = xe.m_ct[i];
                }
                else
                {
                    m_ct = null;
                }
                m_tc = new G2dPunto[xe.m_tc.Length];
                for (int i = 0; i < xe.m_tc.Length; i++) m_tc[i] = xe.m_tc[i];
                m_it = new uint[xe.m_it.Length];
                for (int i = 0; i < xe.m_it.Length; i++) m_it[i] = xe.m_it[i];
                // Strings are immutable, so sharing the texture name is enough.
                m_t2d = xe.m_t2d;
            }
            internal G3dPunto[] Vertici { set { m_pt = value; } get { return m_pt; } }
            internal Color[] Colori { set { m_ct = value; } get { return m_ct; } }
            internal G2dPunto[] Coordinate { set { m_tc = value; } get { return m_tc; } }
            internal uint[] Indici { set { m_it = value; } get { return m_it; } }
            internal string Texture { set { m_t2d = value; } get { return m_t2d; } }
            override public Boolean Equals(Object obj)
            {
                if (Object.ReferenceEquals(obj, null))
                {
                    return false;
                }
                if (!(obj is DatiTriangoli))
                {
                    return false;
                }

                DatiTriangoli s = obj as DatiTriangoli;

                //Vertici
                if (m_pt.Length != s.m_pt.Length)
                {
                    return false;
                }
                for (int i = 0; i < m_pt.Length; i++)
                {
                    if (m_pt[i] != s.m_pt[i])
                    {
                        return false;
                    }
                }

                //Colori
                if (Object.ReferenceEquals(m_ct, null) != Object.ReferenceEquals(s.m_ct, null))
                {
                    return false;
                }
                if (!Object.ReferenceEquals(m_ct, null))
                {
                    // Both colour arrays are non-null here, because the nullness check above
                    // already matched.
                    if (m_ct.Length != s.m_ct.Length)
                    {
                        return false;
                    }
                    for (int i = 0; i < m_ct.Length; i++)
                    {
                        if (m_ct[i] != s.m_ct[i])
                        {
                            return false;
                        }
                    }
                }

                //Coordinate
                if (m_tc.Length != s.m_tc.Length)
                {
                    return false;
                }
                for (int i = 0; i < m_tc.Length; i++)
                {
                    if (m_tc[i] != s.m_tc[i])
                    {
                        return false;
                    }
                }

                //Indice
                if (m_it.Length != s.m_it.Length)
                {
                    return false;
                }
                for (int i = 0; i < m_it.Length; i++)
                {
                    if (m_it[i] != s.m_it[i])
                    {
                        return false;
                    }
                }

                //Texture 2d
                if (m_t2d != s.m_t2d)
                {
                    return false;
                }

                return true;
            }
            override public Int32 GetHashCode()
            {
                // Equals compares contents while this hash is reference-based, so two equal
                // instances can give different hashes in hashed collections.
                return base.GetHashCode();
            }
        }
        #endregion
    }
}
