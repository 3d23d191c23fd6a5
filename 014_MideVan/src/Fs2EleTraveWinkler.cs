/*
 * Models a two-node plane beam that can rest on soil reaction moduli. It holds section data, the
 * two end nodes and two ordered lists of trapezoidal loads, one transverse and one axial.
 * CalcolaRigidezza and CalcolaForzeNodali build a 6×6 local stiffness matrix and a load vector,
 * both ordered as x, y and rotation of node 0 then node 1, and turn them to global axes through
 * the beam angle. Once nodal displacements exist, Spostamento and Sollecitazioni map them back to
 * local axes and combine them with the load resultants to give deflection and internal forces at
 * an abscissa x. Length and angle are recomputed from node coordinates on every call, and XML
 * writing and reading share one fixed order of attributes and child elements.
 */
using System;
using System.Collections.Generic;
using System.Xml;
using Microsoft.VisualBasic;

namespace MideVan
{
    [Serializable()]
    public sealed class Fs2EleTraveWinkler : Fs2Elemento
    {

        private double m_E; // modulo elastico sezione
        private double m_A; // area sezione
        private double m_J; // momento d' inerzia della sezione
        /// <summary>
        /// Every calculation tests these two moduli with "&gt; 0", so zero (the default
        /// constructor's value) selects the plain beam formulas and only a strictly positive value
        /// selects the Winkler ones.
        /// </summary>
        private double m_kx; // modulo di reazione assiale del terreno
        private double m_ky; // modulo di reazione trasversale del terreno
        /// <summary>
        /// Loads stay in insertion order; the indexer, insert and delete methods use list
        /// positions, and Equals compares both lists position by position.
        /// </summary>
        private List<Fs2CarAstaTrapezioYLoc> m_qty; // carichi trapezi in y (trasversali)
        private List<Fs2CarAstaTrapezioXLoc> m_qtx; // carichi trapezi in x (assiali)


        /// <summary>
        /// elemento asta con parametri ed attributi di default
        /// </summary>
        public Fs2EleTraveWinkler() : this(0, 0, 0, 0, 0)
        {
        }

        /// <summary>
        /// costruttore di elemento asta con attributi di default
        /// </summary>
        /// <param name="model">modulo elastico del materiale con cui è realizzata la sezione</param>
        /// <param name="area">area della sezione</param>
        /// <param name="momj">momento d'inerzia della sezione</param>
        /// <param name="mkx">modulo di reazione assiale del terreno</param>
        /// <param name="mky">modulo di reazione trasversale del terreno</param>
        public Fs2EleTraveWinkler(double model, double area, double momj, double mkx, double mky) :
            this(model, area, momj, mkx, mky, string.Empty)
        {
        }


        /// <summary>
        /// costruttore di elemento asta con nome
        /// </summary>
        /// <param name="model">modulo elastico del materiale con cui è realizzata la sezione</param>
        /// <param name="area">area della sezione</param>
        /// <param name="momj">momento d'inerzia della sezione</param>
        /// <param name="mkx">modulo di reazione assiale del terreno</param>
        /// <param name="mky">modulo di reazione trasversale del terreno</param>
        /// <param name="n">stringa del nome</param>
        public Fs2EleTraveWinkler(double model, double area, double momj, double mkx, double mky, string n) :
            this(model, area, momj, mkx, mky, n, null, null)
        {
        }


        /// <summary>
        /// costruttore di elemento asta con nome
        /// </summary>
        /// <param name="model">modulo elastico del materiale con cui è realizzata la sezione</param>
        /// <param name="area">area della sezione</param>
        /// <param name="momj">momento d'inerzia della sezione</param>
        /// <param name="mkx">modulo di reazione assiale del terreno</param>
        /// <param name="mky">modulo di reazione trasversale del terreno</param>
        /// <param name="n">stringa del nome</param>
        /// <param name="n0">primo nodo</param>
        /// <param name="n1">secondo nodo</param>
        public Fs2EleTraveWinkler(double model, double area, double momj, 
            double mkx, double mky, string n, Fs2Nodo n0, Fs2Nodo n1) : base(2, n)
        {
            // Nodes may be null here, as the shorter constructors pass null; Lunghezza,
            // AngoloXGlobale, Spostamento, Sollecitazioni and PuntoSuTrave then return zero values
            // instead of reading node data.
            m_E = model;
            m_A = area;
            m_J = momj;
            m_kx = mkx;
            m_ky = mky;
            base[0] = n0;
            base[1] = n1;
            m_qty = new List<Fs2CarAstaTrapezioYLoc>();
            m_qtx = new List<Fs2CarAstaTrapezioXLoc>();
        }


        /// <summary>
        /// costruttore per copia
        /// </summary>
        /// <param name="t"></param>
        public Fs2EleTraveWinkler(Fs2EleTraveWinkler t) : base(t)
        {
            m_E = t.m_E;
            m_A = t.m_A;
            m_J = t.m_J;
            m_kx = t.m_kx;
            m_ky = t.m_ky;
            // New lists filled with each load's Clone(), so adding or removing loads on the copy
            // leaves the source element's lists untouched.
            m_qty = new List<Fs2CarAstaTrapezioYLoc>(t.m_qty.Count);
            for (int i = 0; i <= t.m_qty.Count - 1; ++i)
                m_qty.Add(t.m_qty[i].Clone());
            m_qtx = new List<Fs2CarAstaTrapezioXLoc>(t.m_qtx.Count);
            for (int i = 0; i <= t.m_qtx.Count - 1; ++i)
                m_qtx.Add(t.m_qtx[i].Clone());
        }


        // proprietà
        // modulo di youngg
        public double ModEl { get { return m_E; } set { m_E = value; } }
        // area della sezione
        public double Area { get { return m_A; } set { m_A = value; } }
        // momento d'inerzia
        public double MomJ { get { return m_J; } set { m_J = value; } }
        // modulo reazione del terreno assiale
        public double ModKx { get { return m_kx; } set { m_kx = value; } }
        // modulo reazione del terreno trasversale
        public double ModKy { get { return m_ky; } set { m_ky = value; } }
        // proprietà di accesso ai carichi trapezi in y (trasversali)
        [System.Runtime.CompilerServices.IndexerName("CaricoTrapezioY")]
        public Fs2CarAstaTrapezioYLoc this[int ind]
        { get { return (Fs2CarAstaTrapezioYLoc)m_qty[ind]; } set { m_qty[ind] = value; } }
        // proprietà di accesso ai carichi trapezi in x (assiali)
        public Fs2CarAstaTrapezioXLoc get_CaricoTrapezioX(int ind) { return (Fs2CarAstaTrapezioXLoc)m_qtx[ind]; }
        /// <summary>
        /// Replaces the load at an existing position; an index outside 0..Count-1 makes List throw
        /// ArgumentOutOfRangeException.
        /// </summary>
        public void set_CaricoTrapezioX(int ind, Fs2CarAstaTrapezioXLoc value) { m_qtx[ind] = value; }


        // query
        public int NumeroCarichiTrapeziY { get { return m_qty.Count; } }
        /// <summary>
        /// Caricato and CalcolaForzeNodali use these counts to decide whether any load work is
        /// needed.
        /// </summary>
        public int NumeroCarichiTrapeziX { get { return m_qtx.Count; } }


        // metodi
        /// <summary>
        /// restituisce la lunghezza della trave
        /// </summary>
        public double Lunghezza()
        {
            // Any element without exactly two assigned nodes has length 0, which PuntoSuTrave
            // treats as a degenerate beam.
            if (NumeroNodi != 2 || base[0] == null || base[1] == null)
                return 0;
            return G2d.DistanzaPuntoPunto(base[0].Coordinate, base[1].Coordinate);
        }

        
        /// <summary>
        /// restituisce l'angolo rispetto all'asse X globale,
        /// corrispondenza asse x trave/asse local
        /// </summary>
        public double AngoloXGlobale()
        {
            if (NumeroNodi != 2 || base[0] == null || base[1] == null)
                return 0;
            G2dVettore v = new G2dVettore(base[0].Coordinate, base[1].Coordinate);
            // Angle between the global x unit vector (1, 0) and the vector from node 0 to node 1;
            // it is the local-to-global rotation used for displacements, stiffness and loads.
            return G2d.Angolo(1, 0, v.u, v.v);
        }

        
        // aggiunta carichi
        /// <summary>
        /// aggiunge in coda un carico trapezio trasversale
        /// dati i valori iniziale e finale
        /// aggiunta di un carico trapezio trasversale secondo x locale dato valori minimo e massimo
        /// </summary>
        public void AggiungiCaricoTrapezioY(double q0, double q1)
        {
            // Builds the load from its two values q0 and q1 and appends it after any loads already
            // present.
            AggiungiCaricoTrapezioY(new Fs2CarAstaTrapezioYLoc(q0, q1));
        }
        public void AggiungiCaricoTrapezioY(Fs2CarAstaTrapezioYLoc fn)
        {
            m_qty.Add(fn);
        }
        public void InserisciCaricoTrapezioY(double q0, double q1, int ind)
        {
            InserisciCaricoTrapezioY(new Fs2CarAstaTrapezioYLoc(q0, q1), ind);
        }
        public void InserisciCaricoTrapezioY(Fs2CarAstaTrapezioYLoc fn, int ind)
        {
            // ind may range from 0 to NumeroCarichiTrapeziY; an index equal to the count appends.
            m_qty.Insert(ind, fn);
        }
        public void RimuoviCaricoTrapezioY()
        {
            // Removes the last load; on an empty list the index is -1 and List.RemoveAt throws
            // ArgumentOutOfRangeException.
            m_qty.RemoveAt(m_qty.Count - 1);
        }
        public void EliminaCaricoTrapezioY(int ind)
        {
            m_qty.RemoveAt(ind);
        }
        public void SvuotaCarichiTrapeziY()
        {
            // After clearing, Caricato depends only on the axial list.
            m_qty.Clear();
        }
        public void AggiungiCaricoTrapezioX(double p0, double p1)
        {
            AggiungiCaricoTrapezioX(new Fs2CarAstaTrapezioXLoc(p0, p1));
        }
        public void AggiungiCaricoTrapezioX(Fs2CarAstaTrapezioXLoc fn)
        {
            m_qtx.Add(fn);
        }
        public void InserisciCaricoTrapezioX(double p0, double p1, int ind)
        {
            InserisciCaricoTrapezioX(new Fs2CarAstaTrapezioXLoc(p0, p1), ind);
        }
        public void InserisciCaricoTrapezioX(Fs2CarAstaTrapezioXLoc fn, int ind)
        {
            m_qtx.Insert(ind, fn);
        }
        public void RimuoviCaricoTrapezioX()
        {
            // Same rules as the transverse version: last item removed, and an empty list throws.
            m_qtx.RemoveAt(m_qtx.Count - 1);
        }
        public void EliminaCaricoTrapezioX(int ind)
        {
            m_qtx.RemoveAt(ind);
        }
        public void SvuotaCarichiTrapeziX()
        {
            m_qtx.Clear();
        }


        // spostamento dovuto alle forze esterne applicate all'asta, ma non ai carichi distribuiti
        // su sistema di riferimento locale
        public G2dVettore Spostamento(double x)
        {
            // Without two nodes there is nothing to interpolate, so the local displacement is
            // zero.
            if (NumeroNodi != 2 || base[0] == null || base[1] == null)
                return G2dVettore.Zero;

            double lun = Lunghezza();
            double sx0 = default, rz0 = default, sx1 = default, rz1 = default, sy0 = default, sy1 = default;
            // Node displacements arrive in global axes; this turns them into the beam's local
            // axial (sx) and transverse (sy) components.
            SpostamentiLocali(ref sx0, ref sy0, ref rz0, ref sx1, ref sy1, ref rz1);
            double fn0 = default, fn1 = default;
            double spx = default;
            {
                fn0 = 0;
                fn1 = 0;
                // All axial trapezoid loads are combined into the single pair fn0, fn1 that both
                // axial formulas take.
                Fs2.RisultanteCarichiTrapeziX(m_qtx, ref fn0, ref fn1);
                if (m_kx > 0)
                    spx = Sdc.WinklerDeformazioneAssialeTrave(lun, m_A, m_E, m_kx, sx0, sx1, fn0, fn1, x);
                else
                    spx = Sdc.DeformazioneAssialeTrave(lun, m_A, m_E, sx0, sx1, fn0, fn1, x);
            }
            double spy = default;
            double fty0 = default, fty1 = default;
            {
                fty0 = 0;
                fty1 = 0;
                Fs2.RisultanteCarichiTrapeziY(m_qty, ref fty0, ref fty1);
                // With ky not positive, the deflection comes straight from Sdc.LineaElasticaTrave
                // using the local end values and the transverse load pair.
                if (m_ky > 0)
                {
                    double sy0w = default, rz0w = default, sy1w = default, rz1w = default;
                    // Gets the end displacements and rotations belonging to the combined
                    // transverse load alone on the Winkler beam.
                    SpostamentiWinkCarLin(lun, fty0, fty1, ref sy0w, ref sy1w, ref rz0w, ref rz1w);
                    // Subtracting those load-only values leaves the part of each end displacement
                    // and rotation that the end actions must produce.
                    double sy0d = sy0 - sy0w;
                    double sy1d = sy1 - sy1w;
                    double rz0d = rz0 - rz0w;
                    double rz1d = rz1 - rz1w;
                    double r13primo_6 = default, r23primo_0 = default, r33primo_0 = default, r43primo_2 = default, r13s_6 = default, r23s_0 = default, r33s_0 = default, r43s_2 = default, r14s_6 = default, r24s_0 = default, r34s_0 = default, r44s_2 = default, r14p_6 = default, r24p_0 = default, r34p_0 = default, r44p_2 = default;
                    // Sixteen coefficients, four for each of the four end actions computed next.
                    Fs2.TerminiRigidezzaTraveWinklerInf(lun, m_J, m_E, m_ky,
                        ref r13primo_6, ref r23primo_0, ref r33primo_0, ref r43primo_2,
                        ref r13s_6, ref r23s_0, ref r33s_0, ref r43s_2,
                        ref r14s_6, ref r24s_0, ref r34s_0, ref r44s_2,
                        ref r14p_6, ref r24p_0, ref r34p_0, ref r44p_2);
                    // Each end action is one row of four coefficients times (sy0d, rz0d, sy1d,
                    // rz1d); r43 and r23 are evaluated from node 0, r44 and r24 from node 1.
                    double r43 = r13primo_6 * sy0d + r23primo_0 * rz0d + r33primo_0 * sy1d + r43primo_2 * rz1d;
                    double r23 = r13s_6 * sy0d + r23s_0 * rz0d + r33s_0 * sy1d + r43s_2 * rz1d;
                    double r44 = r14s_6 * sy0d + r24s_0 * rz0d + r34s_0 * sy1d + r44s_2 * rz1d;
                    double r24 = r14p_6 * sy0d + r24p_0 * rz0d + r34p_0 * sy1d + r44p_2 * rz1d;
                    // Distances from node 0 stay strictly positive and those from node 1 strictly
                    // negative: with lun = 4 and x = 4 the arguments are 4 and -1e-10, and with x
                    // = 0 they are 1e-10 and -4.
                    spy = Sdc.WinklerInfCarConSpoY(m_E, m_J, m_ky, r43, Math.Max(x, 1e-10));
                    spy += Sdc.WinklerInfCopConSpoY(m_E, m_J, m_ky, r23, Math.Max(x, 1e-10));
                    spy += Sdc.WinklerInfCarConSpoY(m_E, m_J, m_ky, r44, Math.Min(x - lun, -1e-10));
                    spy += Sdc.WinklerInfCopConSpoY(m_E, m_J, m_ky, r24, Math.Min(x - lun, -1e-10));
                    // Adds the load-only deflection interpolated linearly between the ends: sy0w =
                    // 1, sy1w = 3, lun = 4 and x = 1 give 1 + 1·2/4 = 1.5.
                    spy += sy0w + x * (sy1w - sy0w) / lun;
                }
                else
                    spy = Sdc.LineaElasticaTrave(lun, m_J, m_E, rz0, sy0, rz1, sy1, fty0, fty1, x);
            }
            // The vector stays in local axes (axial, transverse); PuntoSuTrave rotates it to
            // global axes.
            return new G2dVettore(spx, spy);
        }


        // sforzi normale, tagliante e momento intorno asse locale z
        public SdcTernaSol Sollecitazioni(double x)
        {
            // All three components start at zero, which is also the result when nodes are missing.
            var tn = new SdcTernaSol(0, 0, 0);
            if (NumeroNodi != 2 || base[0] == null || base[1] == null)
                return tn;

            double lun = Lunghezza();
            double sx0 = default, rz0 = default, sx1 = default, rz1 = default, sy0 = default, sy1 = default;
            SpostamentiLocali(ref sx0, ref sy0, ref rz0, ref sx1, ref sy1, ref rz1);
            double fn0 = default, fn1 = default;
            double fnx = default;
            fn0 = 0;
            fn1 = 0;
            // The same axial load pair and Winkler test as in Spostamento, here feeding the
            // normal-force formulas.
            Fs2.RisultanteCarichiTrapeziX(m_qtx, ref fn0, ref fn1);
            if (m_kx > 0)
                fnx = Sdc.WinklerSforzoNormaleTrave(lun, m_A, m_E, m_kx, sx0, sx1, fn0, fn1, x);
            else
                fnx = Sdc.SforzoNormaleTrave(lun, m_A, m_E, sx0, sx1, fn0, fn1, x);
            double fty0 = default, fty1 = default;
            double fty = default, mom = default;
            fty0 = 0;
            fty1 = 0;
            Fs2.RisultanteCarichiTrapeziY(m_qty, ref fty0, ref fty1);
            {
                // Same end differences and end actions as in Spostamento, but only the moment and
                // shear of the four end actions are summed; no load-only linear term is added.
                if (m_ky > 0)
                {
                    double sy0w = default, rz0w = default, sy1w = default, rz1w = default;
                    SpostamentiWinkCarLin(lun, fty0, fty1, ref sy0w, ref sy1w, ref rz0w, ref rz1w);
                    double sy0d = sy0 - sy0w;
                    double sy1d = sy1 - sy1w;
                    double rz0d = rz0 - rz0w;
                    double rz1d = rz1 - rz1w;
                    double r13primo_6 = default, r23primo_0 = default, r33primo_0 = default, r43primo_2 = default, r13s_6 = default, r23s_0 = default, r33s_0 = default, r43s_2 = default, r14s_6 = default, r24s_0 = default, r34s_0 = default, r44s_2 = default, r14p_6 = default, r24p_0 = default, r34p_0 = default, r44p_2 = default;
                    Fs2.TerminiRigidezzaTraveWinklerInf(lun, m_J, m_E, m_ky,
                        ref r13primo_6, ref r23primo_0, ref r33primo_0, ref r43primo_2,
                        ref r13s_6, ref r23s_0, ref r33s_0, ref r43s_2,
                        ref r14s_6, ref r24s_0, ref r34s_0, ref r44s_2,
                        ref r14p_6, ref r24p_0, ref r34p_0, ref r44p_2);
                    double r43 = r13primo_6 * sy0d + r23primo_0 * rz0d + r33primo_0 * sy1d + r43primo_2 * rz1d;
                    double r23 = r13s_6 * sy0d + r23s_0 * rz0d + r33s_0 * sy1d + r43s_2 * rz1d;
                    double r44 = r14s_6 * sy0d + r24s_0 * rz0d + r34s_0 * sy1d + r44s_2 * rz1d;
                    double r24 = r14p_6 * sy0d + r24p_0 * rz0d + r34p_0 * sy1d + r44p_2 * rz1d;
                    // Clamping works as in Spostamento, so x = 0 and x = lun never pass an exact
                    // zero distance.
                    mom = Sdc.WinklerInfCarConMom(m_E, m_J, m_ky, r43, Math.Max(x, 1e-10));
                    mom += Sdc.WinklerInfCopConMom(m_E, m_J, m_ky, r23, Math.Max(x, 1e-10));
                    mom += Sdc.WinklerInfCarConMom(m_E, m_J, m_ky, r44, Math.Min(x - lun, -1e-10));
                    mom += Sdc.WinklerInfCopConMom(m_E, m_J, m_ky, r24, Math.Min(x - lun, -1e-10));
                    fty = Sdc.WinklerInfCarConTag(m_E, m_J, m_ky, r43, Math.Max(x, 1e-10));
                    fty += Sdc.WinklerInfCopConTag(m_E, m_J, m_ky, r23, Math.Max(x, 1e-10));
                    fty += Sdc.WinklerInfCarConTag(m_E, m_J, m_ky, r44, Math.Min(x - lun, -1e-10));
                    fty += Sdc.WinklerInfCopConTag(m_E, m_J, m_ky, r24, Math.Min(x - lun, -1e-10));
                }
                else
                {
                    mom = Sdc.MomentoFlettenteTrave(lun, m_J, m_E, rz0, sy0, rz1, sy1, fty0, fty1, x);
                    fty = Sdc.SforzoDiTaglioTrave(lun, m_J, m_E, rz0, sy0, rz1, sy1, fty0, fty1, x);
                }
            }
            // Nor is axial force, Tag is shear and Mom is the bending moment about local z.
            tn.Nor = fnx;
            tn.Tag = fty;
            tn.Mom = mom;
            return tn;
        }


        /// <summary>
        /// restituisce un punto dell'asta individuato dalla
        /// sua ascissa x misurata a partire dalla sua origine
        /// restituisce le coordinate globali del punto
        /// </summary>
        /// <returns>a point on a struct element</returns>
        public G2dPunto PuntoSuTrave(double x)
        {
            if (NumeroNodi != 2 || base[0] == null || base[1] == null)
                return G2dPunto.Zero;

            double lun = Lunghezza();
            // A zero-length beam puts every point on node 0, which also avoids dividing by lun
            // below.
            if (lun <= 0)
                return base[0].Coordinate;
            // x is clamped to [0, lun]: values before the start return node 0 and values past the
            // end return node 1.
            if (x <= 0)
                return base[0].Coordinate;
            if (x >= lun)
                return base[1].Coordinate;
            G2dPunto r;
            G2dVettore v = base[1].Coordinate - base[0].Coordinate;
            r = base[0].Coordinate;
            // Linear interpolation along the chord: with lun = 10 and x = 2.5 the point is node 0
            // plus a quarter of the node 0→node 1 vector.
            r = r + v * (x / lun); // effettua il puntamento
            return r;
        }


        /// <summary>
        /// restituisce un punto dell'asta individuato dalla
        /// sua ascissa x misurata a partire dalla sua origine
        /// restituisce le coordinate globali del punto
        /// si tiene conto anche degli spostamenti dovuti alle
        /// forze e tensioni
        /// </summary>
        /// <returns>a point on a struct element</returns>
        public G2dPunto PuntoSuTrave(double x, double coed)
        {
            if (NumeroNodi != 2 || base[0] == null || base[1] == null)
                return G2dPunto.Zero;

            // Starts from the undeformed point; x is clamped there but Spostamento receives the
            // raw x.
            G2dPunto p = PuntoSuTrave(x);
            double a = AngoloXGlobale();
            // coed scales the local displacement, such as a large factor for drawing a magnified
            // deformed shape, and the result is then rotated by the beam angle into global axes.
            G2dVettore s = Spostamento(x) * coed;
            s.Ruota(a);
            p = p + s;
            return p;
        }




        private void SpostamentiWinkCarLin(double lun,
            double q0, double q1,
            ref double sy0, ref double sy1, ref double rz0, ref double rz1)
        {
            // Wraps the Fs2 call with this element's transverse modulus, so callers only supply
            // length and the load pair.
            Fs2.SpostamentiCarTraTraveWinkler(lun, m_ky, q0, q1, ref sy0, ref sy1, ref rz0, ref rz1);
        }
        private void TerminiNotiCarichiTrapeziY(ref double lun,
            ref double tn1, ref double tn2, ref double tn4, ref double tn5)
        {
            // Outputs are reset first so that every path starts from zero.
            tn1 = 0;
            tn2 = 0;
            tn4 = 0;
            tn5 = 0;
            // lun is an output as well, giving the caller the length the terms were computed for.
            lun = Lunghezza();
            double qmin = 0, qmax = 0;
            Fs2.RisultanteCarichiTrapeziY(m_qty, ref qmin, ref qmax);
            if (m_ky > 0)
                Fs2.TerminiNotiCarTraTraveWinkler(qmin, qmax, lun, m_J, m_E, m_ky, ref tn1, ref tn2, ref tn4, ref tn5);
            else
                Fs2.TerminiNotiCarTraTraveIncInc(qmin, qmax, lun, ref tn1, ref tn2, ref tn4, ref tn5);
        }
        /// <summary>
        /// Unlike the transverse version, tn0 and tn3 are not reset here; CalcolaForzeNodali passes
        /// them in as zero.
        /// </summary>
        private void TerminiNotiCarichiTrapeziX(ref double lun, ref double tn0, ref double tn3)
        {
            lun = Lunghezza();
            double qmin = 0, qmax = 0;
            Fs2.RisultanteCarichiTrapeziX(m_qtx, ref qmin, ref qmax);
            if (m_kx > 0)
                Fs2.TerminiNotiCarLonTraveWinkler(qmin, qmax, lun, m_A, m_E, m_kx, ref tn0, ref tn3);
            else
                Fs2.TerminiNotiCarLonTraveIncInc(qmin, qmax, lun, ref tn0, ref tn3);
        }
        private MatMatrice MatriceLocale()
        {
            double lun = Lunghezza();
            // All 36 entries are assigned below, with rows 0 and 3 set by the axial branch and
            // rows 1, 2, 4 and 5 by the bending branch.
            var r = new MatMatrice(6, 6);

            if (m_kx > 0)
            {
                double r11 = default, r31 = default, r14 = default, r34 = default;
                Fs2.TerminiRigidezzaTraveWinkler(lun, m_A, m_E, m_kx, ref r11, ref r31, ref r14, ref r34);
                // Axial rows couple only node 0 x (index 0) and node 1 x (index 3); every bending
                // entry in these rows is written as 0.
                r[0, 0] = r11;
                r[0, 1] = 0;
                r[0, 2] = 0;
                r[0, 3] = r31;
                r[0, 4] = 0;
                r[0, 5] = 0;
                r[3, 0] = r14;
                r[3, 1] = 0;
                r[3, 2] = 0;
                r[3, 3] = r34;
                r[3, 4] = 0;
                r[3, 5] = 0;
            }
            else
            {
                double r11 = default;
                Fs2.TerminiRigidezzaTraveLon(lun, m_A, m_E, ref r11);
                r[0, 0] = r11;
                r[0, 1] = 0;
                r[0, 2] = 0;
                // Row 0 is [r11, 0, 0, -r11, 0, 0] and row 3 its negative, so equal axial
                // displacements of both ends give no force.
                r[0, 3] = -r11;
                r[0, 4] = 0;
                r[0, 5] = 0;
                r[3, 0] = -r11;
                r[3, 1] = 0;
                r[3, 2] = 0;
                r[3, 3] = r11;
                r[3, 4] = 0;
                r[3, 5] = 0;
            }

            if (m_ky > 0)
            {
                double k11 = default, k12 = default, k14 = default, k15 = default,
                    k21 = default, k22 = default, k24 = default, k25 = default,
                    k41 = default, k42 = default, k44 = default, k45 = default,
                    k51 = default, k52 = default, k54 = default, k55 = default;
                Fs2.TerminiRigidezzaTraveWinkler(lun, m_J, m_E, m_ky,
                    ref k11, ref k12, ref k14, ref k15,
                    ref k21, ref k22, ref k24, ref k25,
                    ref k41, ref k42, ref k44, ref k45,
                    ref k51, ref k52, ref k54, ref k55);
                // Bending rows have zeros in columns 0 and 3, so axial and transverse behaviour
                // stay uncoupled in local axes.
                r[1, 0] = 0;
                r[1, 1] = k11;
                r[1, 2] = k12;
                r[1, 3] = 0;
                r[1, 4] = k14;
                r[1, 5] = k15;
                r[2, 0] = 0;
                r[2, 1] = k21;
                r[2, 2] = k22;
                r[2, 3] = 0;
                r[2, 4] = k24;
                r[2, 5] = k25;
                r[4, 0] = 0;
                r[4, 1] = k41;
                r[4, 2] = k42;
                r[4, 3] = 0;
                r[4, 4] = k44;
                r[4, 5] = k45;
                r[5, 0] = 0;
                r[5, 1] = k51;
                r[5, 2] = k52;
                r[5, 3] = 0;
                r[5, 4] = k54;
                r[5, 5] = k55;
            }
            else
            {
                double r62 = default, r63 = default, r9 = default, r22 = default;
                // Four terms fill a symmetric pattern: row 4 becomes [0, -r22, -r9, 0, r22, -r9]
                // and row 5 [0, r9, r62, 0, -r9, r63].
                Fs2.TerminiRigidezzaTraveTraIncInc(lun, m_J, m_E, ref r62, ref r63, ref r9, ref r22);
                r[1, 0] = 0;
                r[1, 1] = r22;
                r[1, 2] = r9;
                r[1, 3] = 0;
                r[1, 4] = -r22;
                r[1, 5] = r9;
                r[2, 0] = 0;
                // The lower triangle is copied from entries already written, which keeps the
                // matrix symmetric and requires the rows to be filled in this order.
                r[2, 1] = r[1, 2];
                r[2, 2] = r63;
                r[2, 3] = 0;
                r[2, 4] = -r9;
                r[2, 5] = r62;
                r[4, 0] = 0;
                r[4, 1] = r[1, 4];
                r[4, 2] = r[2, 4];
                r[4, 3] = 0;
                r[4, 4] = r22;
                r[4, 5] = -r9;
                r[5, 0] = 0;
                r[5, 1] = r[1, 5];
                r[5, 2] = r[2, 5];
                r[5, 3] = 0;
                r[5, 4] = r[4, 5];
                r[5, 5] = r63;
            }

            return r;
        }
        private MatMatrice MatriceTrasformazione(bool dalag)
        {
            double ang = AngoloXGlobale();
            // dalag selects which direction Fs2.MatriceTrasformazioneAsta builds; CalcolaRigidezza
            // passes true.
            return Fs2.MatriceTrasformazioneAsta(ang, dalag);
        }
        // sposatamenti su sistema di riferimento locale
        private void SpostamentiLocali(ref double sx0, ref double sy0, ref double rz0,
            ref double sx1, ref double sy1, ref double rz1)
        {
            double sx0g = base[0].SpostamentoX;
            double sy0g = base[0].SpostamentoY;
            // Rotations about z are the same in global and local axes, so only translations are
            // rotated.
            rz0 = base[0].RotazioneZ;
            double sx1g = base[1].SpostamentoX;
            double sy1g = base[1].SpostamentoY;
            rz1 = base[1].RotazioneZ;
            double ang = AngoloXGlobale();
            double cs = Math.Cos(ang);
            double sn = Math.Sin(ang);
            // Global to local: with an angle of 90° a global displacement (0, 3) becomes local sx
            // = 3, sy = 0.
            sx0 = sx0g * cs + sy0g * sn;
            sy0 = -sx0g * sn + sy0g * cs;
            sx1 = sx1g * cs + sy1g * sn;
            sy1 = -sx1g * sn + sy1g * cs;
        }


        // override
        protected internal override bool Caricato
        {get{return m_qty.Count > 0 | m_qtx.Count > 0;}}
        /// <summary>
        /// Builds the local matrix first, then hands it with the transformation matrix to
        /// MatMatrici.MoltiplicaMatriciBCBt, which writes into m; m must be 6×6 to match.
        /// </summary>
        protected internal override void CalcolaRigidezza(MatMatrice m)
        {
            MatMatrice ml = MatriceLocale();
            var At = MatriceTrasformazione(true);
            MatMatrici.MoltiplicaMatriciBCBt(m, At, ml, false);
        }
        protected internal override void CalcolaForzeNodali(MatVettore v)
        {
            // The vector is always cleared, so an unloaded element contributes zeros instead of
            // leftover values.
            v[0] = 0;
            v[1] = 0;
            v[2] = 0;
            v[3] = 0;
            v[4] = 0;
            v[5] = 0;
            if (!Caricato)
                return;
            double ang = AngoloXGlobale();
            double cs = Math.Cos(ang);
            double sn = Math.Sin(ang);
            double lun = default, t11 = default, t21 = default, t31 = default, t41 = default, t51 = default, t61 = default;
            // Axial terms go to local x at both ends (t11, t41); transverse terms give y forces
            // (t21, t51) and end moments (t31, t61).
            TerminiNotiCarichiTrapeziX(ref lun, ref t11, ref t41);
            TerminiNotiCarichiTrapeziY(ref lun, ref t21, ref t31, ref t51, ref t61);
            // Local to global: with an angle of 90°, t11 = 2 and t21 = 0 give v[0] = 0 and v[1] =
            // 2; moments pass unchanged.
            v[0] = v[0] + (t11 * cs - t21 * sn);
            v[1] = v[1] + (t11 * sn + t21 * cs);
            v[2] = v[2] + t31;
            v[3] = v[3] + (t41 * cs - t51 * sn);
            v[4] = v[4] + (t41 * sn + t51 * cs);
            v[5] = v[5] + t61;
        }


        public override int Controlla(IErrAscoltatoreEsteso aee)
        {
            // Errors raised by base.Controlla are counted too, because the count is taken before
            // it runs.
            int nold = aee.NumeroErrori;
            base.Controlla(aee);
            // E, A and J must be finite and strictly positive.
            if (double.IsNaN(m_E) || double.IsInfinity(m_E) || m_E <= 0)
                aee.Errore(string.Format(
                    "Elemento Id \"{0}\", Nome \"{1}\", Tipo \"TraveWinkler\": modulo elastico negativo o nullo.",
                    Id, Nome), Err.LivelloErrore.Errore);
            if (double.IsNaN(m_A) || double.IsInfinity(m_A) || m_A <= 0)
                aee.Errore(string.Format(
                    "Elemento Id \"{0}\", Nome \"{1}\", Tipo \"TraveWinkler\": area negativa o nulla.",
                    Id, Nome), Err.LivelloErrore.Errore);
            if (double.IsNaN(m_J) || double.IsInfinity(m_J) || m_J <= 0)
                aee.Errore(string.Format(
                    "Elemento Id \"{0}\", Nome \"{1}\", Tipo \"TraveWinkler\": momento d'inerzia negativo o nullo.",
                    Id, Nome), Err.LivelloErrore.Errore);
            // kx and ky must be finite and non-negative; zero is accepted and selects the plain
            // beam formulas.
            if (double.IsNaN(m_kx) || double.IsInfinity(m_kx) || m_kx < 0)
                aee.Errore(string.Format(
                    "Elemento Id \"{0}\", Nome \"{1}\", Tipo \"TraveWinkler\": modulo di reazione del terreno negativo.",
                    Id, Nome), Err.LivelloErrore.Errore);
            if (double.IsNaN(m_ky) || double.IsInfinity(m_ky) || m_ky < 0)
                aee.Errore(string.Format(
                    "Elemento Id \"{0}\", Nome \"{1}\", Tipo \"TraveWinkler\": modulo di reazione del terreno negativo.",
                    Id, Nome), Err.LivelloErrore.Errore);
            // Returns only the errors added by this call: base adding 1 plus E = 0 gives 2.
            return aee.NumeroErrori - nold;
        }
        public override Fs2Elemento Clone()
        {
            // Uses the copy constructor, so the clone gets its own load lists.
            return new Fs2EleTraveWinkler(this);
        }
        public override bool Equals(object obj)
        {
            // The base comparison runs first, so node and name rules of the base decide before any
            // field here is checked.
            if (!base.Equals(obj))
                return false;
            if ((obj == null))
                return false;
            if (!(obj is Fs2EleTraveWinkler))
                return false;
            var t = (Fs2EleTraveWinkler)obj;
            // Exact double comparison: a NaN field never equals itself, so an element with NaN
            // data is unequal even to its own copy.
            if (m_E != t.m_E)
                return false;
            if (m_A != t.m_A)
                return false;
            if (m_J != t.m_J)
                return false;
            if (m_kx != t.m_kx)
                return false;
            if (m_ky != t.m_ky)
                return false;
            // Load lists must match in length and in order; the same loads in a different order
            // compare unequal.
            if (m_qty.Count != t.m_qty.Count)
                return false;
            for (int i = 0; i <= m_qty.Count - 1; ++i)
                if (!object.Equals(m_qty[i], t.m_qty[i]))
                    return false;
            if (m_qtx.Count != t.m_qtx.Count)
                return false;
            for (int i = 0; i <= m_qtx.Count - 1; ++i)
                if (!object.Equals(m_qtx[i], t.m_qtx[i]))
                    return false;
            return true;
        }


        // special
        public static bool operator ==(Fs2EleTraveWinkler a, Fs2EleTraveWinkler b)
        {
            // A null left side compares equal only to another null.
            if (((object)a == null))
                return (object)b == null;
            // With a non-null left side a null right side always yields false, since Equals
            // rejects null after the base check.
            return a.Equals(b);
        }
        public static bool operator !=(Fs2EleTraveWinkler a, Fs2EleTraveWinkler b)
        {
            return !(a == b);
        }


        // gestione Xml
        public override void ConvertiInXml(XmlWriter wrt, string ns_uri)
        {
            wrt.WriteStartElement("Fs2EleTraveWinkler", ns_uri);
            // versione and tipo are written first because ConvertiDaXml requires them as the first
            // two attributes; XmlConvert writes doubles culture-invariantly.
            wrt.WriteAttributeString("versione", ns_uri, "1.0");
            wrt.WriteAttributeString("tipo", ns_uri, GetType().FullName);
            wrt.WriteAttributeString("E", ns_uri, XmlConvert.ToString(m_E));
            wrt.WriteAttributeString("A", ns_uri, XmlConvert.ToString(m_A));
            wrt.WriteAttributeString("J", ns_uri, XmlConvert.ToString(m_J));
            wrt.WriteAttributeString("kx", ns_uri, XmlConvert.ToString(m_kx));
            wrt.WriteAttributeString("ky", ns_uri, XmlConvert.ToString(m_ky));
            // Base content comes before the transverse list and then the axial list, which is the
            // order ConvertiDaXml reads them.
            base.ConvertiInXml(wrt, ns_uri);
            XmlConv.XmlTCollectionSalva(wrt, ns_uri, m_qty);
            XmlConv.XmlTCollectionSalva(wrt, ns_uri, m_qtx);
            wrt.WriteEndElement();
        }
        public override void ConvertiDaXml(XmlReader rdr, string ns_uri)
        {
            // The reader must sit on the element start; anything else throws before any field
            // changes.
            if ((rdr.NodeType != XmlNodeType.Element | rdr.LocalName != "Fs2EleTraveWinkler"))
                throw new ErrXmlConvNomeElementoException("Fs2EleTraveWinkler", rdr.LocalName);
            // Only version "1.0" is accepted, and tipo must follow it, though its value is not
            // checked.
            if ((!rdr.MoveToFirstAttribute() | rdr.LocalName != "versione"))
                throw new ErrXmlConvAttributoMancanteException("Fs2EleTraveWinkler", "versione");
            if (rdr.Value != "1.0")
                throw new ErrXmlConvVersioneException("Fs2EleTraveWinkler", rdr.Value);
            if (!rdr.MoveToNextAttribute() || rdr.LocalName != "tipo")
                throw new ErrXmlConvAttributoMancanteException("Fs2EleTraveWinkler", "tipo");
            // Remaining attributes are read by name in any order; unknown names are skipped and a
            // missing one leaves the current field value unchanged.
            while (rdr.MoveToNextAttribute())
            {
                switch (rdr.LocalName)
                {
                    case "E":
                        {
                            m_E = XmlConvert.ToDouble(rdr.Value);
                            break;
                        }
                    case "A":
                        {
                            m_A = XmlConvert.ToDouble(rdr.Value);
                            break;
                        }
                    case "J":
                        {
                            m_J = XmlConvert.ToDouble(rdr.Value);
                            break;
                        }
                    case "kx":
                        {
                            m_kx = XmlConvert.ToDouble(rdr.Value);
                            break;
                        }
                    case "ky":
                        {
                            m_ky = XmlConvert.ToDouble(rdr.Value);
                            break;
                        }
                    default:
                        {
                            break;
                        }
                }
            }
            rdr.MoveToElement();
            // depth marks this element, and each skip loop stops when the reader climbs back to
            // it, so a short element returns with later parts left as they were.
            int depth = rdr.Depth;
            rdr.Read();
            if (rdr.Depth <= depth)
                return;
            while (rdr.NodeType != XmlNodeType.Element)
            {
                rdr.Read();
                if (rdr.Depth <= depth)
                    return;
            }
            // The first child element belongs to the base class, the second to the transverse list
            // and the third to the axial list.
            base.ConvertiDaXml(rdr, ns_uri);
            while (rdr.NodeType != XmlNodeType.Element)
            {
                rdr.Read();
                if (rdr.Depth <= depth)
                    return;
            }
            // A list is cleared only once its child element is found, so a missing list keeps its
            // previous contents.
            m_qty.Clear();
            XmlConv.XmlTCollectionLeggi(rdr, ns_uri, m_qty);
            while (rdr.NodeType != XmlNodeType.Element)
            {
                rdr.Read();
                if (rdr.Depth <= depth)
                    return;
            }
            m_qtx.Clear();
            XmlConv.XmlTCollectionLeggi(rdr, ns_uri, m_qtx);
            // Moves the reader out of this element using the saved depth.
            XmlConv.XmlEsciDaElemento(rdr, depth);
        }
        // nome dell'elemento xml
        public static new string NomeElementoXml(string ns_prefix)
        {
            // Hides the base version; "fs" gives "fs:Fs2EleTraveWinkler" and null or empty gives
            // the bare name.
            if (string.IsNullOrEmpty(ns_prefix))
                return "Fs2EleTraveWinkler";
            return ns_prefix + ":Fs2EleTraveWinkler";
        }


    }

}
