/*
 * Represents a two-node space beam element. It holds section and material constants, three moduli
 * that the validation messages call soil reaction moduli, a cross-section rotation angle and three
 * lists of trapezoidal distributed loads: one for the local XY plane, one for XZ and one for the
 * axis. CalcolaRigidezza rotates the 12x12 matrix from MatriceLocale into global axes, and
 * CalcolaForzeNodali turns the loads into 12 global nodal terms. Once the nodes hold displacements
 * and rotations, Spostamento and Sollecitazioni project them onto the local axes built by
 * VersoreAsseX, VersoreAsseZ and VersoreAsseY, then evaluate results at an abscissa. The axial, XY
 * and XZ parts each switch between foundation formulas and plain beam formulas on whether their
 * modulus is above zero. The public geometry and result methods return zero unless NumeroNodi is 2
 * and both node slots are filled.
 */
using System;
using System.Collections.Generic;
using System.Runtime.CompilerServices;

namespace MideVan
{
    [Serializable]
    public sealed class Fs3EleTraveWinkler : Fs3Elemento
    {
        // attributi
        private double m_E;
        /// <summary>
        /// Used only together with m_Jx, for the torsional stiffness in MatriceLocale and the
        /// torsional moment in Sollecitazioni.
        /// </summary>
        private double m_G;
        /// <summary>
        /// Area for the axial block, which sits on indices 0 and 6 of the local matrix. It is also
        /// used for the axial displacement in Spostamento and the normal force in Sollecitazioni.
        /// </summary>
        private double m_Ax;
        /// <summary>
        /// Inertia for bending in the local XY plane. This is the block on indices 1, 5, 7 and 11,
        /// which pairs local y translations with local z rotations.
        /// </summary>
        private double m_Jz;
        /// <summary>
        /// Inertia for bending in the local XZ plane. This is the block on indices 2, 4, 8 and 10,
        /// which pairs local z translations with local y rotations.
        /// </summary>
        private double m_Jy;
        /// <summary>
        /// Constant for the torsion block on indices 3 and 9. The validation message calls it the
        /// polar moment of inertia.
        /// </summary>
        private double m_Jx;
        /// <summary>
        /// Axial modulus. Any value above zero selects the foundation formulas for the axial part
        /// in every method of the class. Exactly zero selects the plain bar formulas, and Controlla
        /// rejects negative values.
        /// </summary>
        private double m_kx;
        /// <summary>
        /// Modulus for the XY bending plane, used together with m_Jz and the m_qty loads. Like
        /// m_kx, it switches to the plain formulas at exactly zero.
        /// </summary>
        private double m_ky;
        /// <summary>
        /// Modulus for the XZ bending plane, used together with m_Jy and the m_qtz loads. Like
        /// m_kx, it switches to the plain formulas at exactly zero.
        /// </summary>
        private double m_kz;
        /// <summary>
        /// Angle in degrees by which VersoreAsseZ turns the local z axis about the beam axis; it is
        /// converted to radians only there. Changing it changes the local y and z axes, and with
        /// them every stiffness, load and result component of both bending planes.
        /// </summary>
        private double m_teta;
        /// <summary>
        /// None of the three lists is ever null after construction, because every constructor
        /// creates or copies them. The copy constructor, Equals and both XML methods all walk the
        /// lists in the order XY, XZ, axial.
        /// </summary>
        private List<Fs3CarAstaTrapezio> m_qty; // carichi trapezio piano xy per unita' di lunghezza applicati in asse
        private List<Fs3CarAstaTrapezio> m_qtz; // carichi trapezio piano xz per unita' di lunghezza applicati in asse
        private List<Fs3CarAstaTrapezio> m_qtx; // carichi trapezio asse x per unita' di lunghezza applicati in asse

        // costruttori
        public Fs3EleTraveWinkler()
            : this(0d, 0d, 0d, 0d, 0d, 0d, 0d, 0d, 0d)
        {
        }
        /// <summary>
        /// Each shorter constructor forwards to the next longer one. Arguments that are left out
        /// become string.Empty for the name, null for both nodes and 0 for the angle. An element
        /// built without nodes answers zero from every geometry and result method until both node
        /// slots are set.
        /// </summary>
        public Fs3EleTraveWinkler(double model, double modg, double area, double momjz, double momjy, double momjx
            , double mkx, double mky, double mkz)
            : this(model, modg, area, momjz, momjy, momjx, mkx, mky, mkz, string.Empty)
        {
        }
        public Fs3EleTraveWinkler(double model, double modg, double area, double momjz, double momjy
            , double momjx, double mkx, double mky, double mkz, string n)
            : this(model, modg, area, momjz, momjy, momjx, mkx, mky, mkz, n, null, null)
        {
        }
        public Fs3EleTraveWinkler(double model, double modg, double area, double momjz, double momjy
            , double momjx, double mkx, double mky, double mkz, string n, Fs3Nodo n0, Fs3Nodo n1)
            : this(model, modg, area, momjz, momjy, momjx, mkx, mky, mkz, 0d, n, n0, n1)
        {
        }
        /// <summary>
        /// Passes 2 to the base constructor; every guard in this class compares NumeroNodi with
        /// that count. The nodes may be null here and are stored exactly as given.
        /// </summary>
        public Fs3EleTraveWinkler(double model, double modg, double area, double momjz, double momjy
            , double momjx, double mkx, double mky, double mkz, double teta, string n, Fs3Nodo n0, Fs3Nodo n1)
            : base(2, n)
        {
            m_E = model;
            m_G = modg;
            m_Ax = area;
            m_Jz = momjz;
            m_Jy = momjy;
            m_Jx = momjx;
            m_kx = mkx;
            m_ky = mky;
            m_kz = mkz;
            m_teta = teta;
            // Slot 0 is the start node. The local x axis, and every abscissa x used by the result
            // methods, runs from slot 0 towards slot 1.
            base[0] = n0;
            base[1] = n1;
            m_qty = new List<Fs3CarAstaTrapezio>();
            m_qtz = new List<Fs3CarAstaTrapezio>();
            m_qtx = new List<Fs3CarAstaTrapezio>();
        }
        /// <summary>
        /// Copies every scalar field and takes the node slots through base(t). Each load is
        /// replaced by what its own Clone() returns, so the copy holds new List objects rather than
        /// sharing the source lists.
        /// </summary>
        public Fs3EleTraveWinkler(Fs3EleTraveWinkler t)
            : base(t)
        {
            m_E = t.m_E;
            m_G = t.m_G;
            m_Ax = t.m_Ax;
            m_Jz = t.m_Jz;
            m_Jy = t.m_Jy;
            m_Jx = t.m_Jx;
            m_kx = t.m_kx;
            m_ky = t.m_ky;
            m_kz = t.m_kz;
            m_teta = t.m_teta;
            // The capacity is preset to the source count, and the loop keeps the source order.
            // That order matters because Equals compares the loads position by position.
            m_qty = new List<Fs3CarAstaTrapezio>(t.m_qty.Count);
            {
                int imax = t.m_qty.Count - 1;
                for (int i = 0; i <= imax; i++)
                    m_qty.Add(t.m_qty[i].Clone());
            }

            m_qtz = new List<Fs3CarAstaTrapezio>(t.m_qtz.Count);
            {
                int imax = t.m_qtz.Count - 1;
                for (int i = 0; i <= imax; i++)
                    m_qtz.Add(t.m_qtz[i].Clone());
            }

            m_qtx = new List<Fs3CarAstaTrapezio>(t.m_qtx.Count);
            {
                int imax = t.m_qtx.Count - 1;
                for (int i = 0; i <= imax; i++)
                    m_qtx.Add(t.m_qtx[i].Clone());
            }
        }

        // proprieta'
        public double ModEl
        {
            get
            {
                return m_E;
            }

            set
            {
                m_E = value;
            }
        }

        public double ModG
        {
            get
            {
                return m_G;
            }

            set
            {
                m_G = value;
            }
        }

        public double Area
        {
            get
            {
                return m_Ax;
            }

            set
            {
                m_Ax = value;
            }
        }

        public double MomJz
        {
            get
            {
                return m_Jz;
            }

            set
            {
                m_Jz = value;
            }
        }

        public double MomJy
        {
            get
            {
                return m_Jy;
            }

            set
            {
                m_Jy = value;
            }
        }

        public double MomJx
        {
            get
            {
                return m_Jx;
            }

            set
            {
                m_Jx = value;
            }
        }

        /// <summary>
        /// Nothing derived from the moduli is cached. Setting one to zero, or back above zero,
        /// takes effect at the next call of MatriceLocale, Spostamento, Sollecitazioni or the
        /// known-term methods.
        /// </summary>
        public double ModKx
        {
            get
            {
                return m_kx;
            }

            set
            {
                m_kx = value;
            }
        }

        public double ModKy
        {
            get
            {
                return m_ky;
            }

            set
            {
                m_ky = value;
            }
        }

        public double ModKz
        {
            get
            {
                return m_kz;
            }

            set
            {
                m_kz = value;
            }
        }

        /// <summary>
        /// The value is in degrees, not radians; VersoreAsseZ does the conversion.
        /// </summary>
        public double RotTeta
        {
            get
            {
                return m_teta;
            }

            set
            {
                m_teta = value;
            }
        }

        /// <summary>
        /// IndexerName exposes this indexer to other .NET languages under the name
        /// CaricoTrapezioPianoXY. Only the XY list has an indexer; the XZ and axial lists use the
        /// get_/set_ method pairs below. Indices follow List&lt;T&gt; rules, so any value outside
        /// 0..Count-1 throws ArgumentOutOfRangeException.
        /// </summary>
        [IndexerName("CaricoTrapezioPianoXY")]
        public Fs3CarAstaTrapezio this[int ind]
        {
            get
            {
                return m_qty[ind];
            }

            set
            {
                // The setter replaces the load already in that slot and cannot append. Use
                // AggiungiCaricoTrapezioPianoXY to grow the list.
                m_qty[ind] = value;
            }
        }

        public int NumeroCarichiTrapeziPianoXY
        {
            get
            {
                return m_qty.Count;
            }
        }

        /// <summary>
        /// Accessor pair for the XZ list, with the same index rules as the XY indexer.
        /// </summary>
        public Fs3CarAstaTrapezio get_CaricoTrapezioPianoXZ(int ind)
        {
            return m_qtz[ind];
        }

        public void set_CaricoTrapezioPianoXZ(int ind, Fs3CarAstaTrapezio value)
        {
            m_qtz[ind] = value;
        }

        public int NumeroCarichiTrapeziPianoXZ
        {
            get
            {
                return m_qtz.Count;
            }
        }

        /// <summary>
        /// Accessor pair for the axial list, with the same index rules.
        /// </summary>
        public Fs3CarAstaTrapezio get_CaricoTrapezioX(int ind)
        {
            return m_qtx[ind];
        }

        public void set_CaricoTrapezioX(int ind, Fs3CarAstaTrapezio value)
        {
            m_qtx[ind] = value;
        }

        public int NumeroCarichiTrapeziX
        {
            get
            {
                return m_qtx.Count;
            }
        }

        // metodi
        public double Lunghezza()
        {
            // Returns 0 instead of throwing when the two node slots are not both filled.
            // Coincident nodes also give 0; PuntoSuTrave handles that case by returning the start
            // node.
            return NumeroNodi==2 && !(base[0] is null) && !(base[1] is null) ? G3d.DistanzaPuntoPunto(base[0].Coordinate, base[1].Coordinate) : 0d;
        }

        /// <summary>
        /// Builds the vector from node 0 to node 1 and normalizes it in place with Versore.
        /// VersoreAsseZ, SpostamentiLocali, CalcolaForzeNodali and MatriceTrasformazione all start
        /// from this axis, so swapping the two nodes reverses the whole local frame.
        /// </summary>
        public G3dVettore VersoreAsseX()
        {
            if (!(NumeroNodi != 2 || base[0] is null || base[1] is null))
            {
                var v = new G3dVettore(base[0].Coordinate, base[1].Coordinate);
                v.Versore();
                return v;
            }
            else
                return G3dVettore.Zero;
        }

        /// <summary>
        /// Builds the local z axis from the local x axis vix. When vix has both u and v exactly
        /// zero, it starts from (1,0,0); otherwise it starts from
        /// vix.ProdVett(G3dVettore.VersoreKz). Either start vector is then rotated about vix by
        /// m_teta converted to radians. Only the second branch calls Versore after rotating. A vix
        /// that is entirely zero gives the zero vector.
        /// </summary>
        public G3dVettore VersoreAsseZ(G3dVettore vix)
        {
            if (NumeroNodi != 2 || base[0] is null || base[1] is null)
                return G3dVettore.Zero;
            G3dVettore vw;
            // The test uses exact equality with zero. An axis with a tiny but nonzero u or v
            // component therefore takes the else branch.
            if (Math.Abs(vix.u) == 0d && Math.Abs(vix.v) == 0d)
            {
                if (vix.w != 0d)
                {
                    vw = new G3dVettore(1d, 0d, 0d);
                    // Example: m_teta = 90 gives a rotation of 90 * π / 180 = π/2 radians about
                    // the beam axis.
                    vw.Ruota(m_teta * Math.PI / 180d, vix);
                    return vw;
                }
                else
                    return G3dVettore.Zero;
            }
            else
            {
                vw = vix.ProdVett(G3dVettore.VersoreKz);
                vw.Ruota(m_teta * Math.PI / 180d, vix);
                vw.Versore();
                return vw;
            }
        }

        /// <summary>
        /// Completes the local frame as vkz.ProdVett(vix), with no Versore call afterwards. Like
        /// the other axis methods, it returns zero when a node is missing, whatever vectors are
        /// passed in.
        /// </summary>
        public G3dVettore VersoreAsseY(G3dVettore vix, G3dVettore vkz)
        {
            if (NumeroNodi != 2 || base[0] is null || base[1] is null)
                return G3dVettore.Zero;
            return vkz.ProdVett(vix);
        }

        /// <summary>
        /// The numeric overload wraps q0 and q1 in a new Fs3CarAstaTrapezio and appends it. The
        /// list keeps insertion order and accepts duplicate loads.
        /// </summary>
        public void AggiungiCaricoTrapezioPianoXY(double q0, double q1)
        {
            AggiungiCaricoTrapezioPianoXY(new Fs3CarAstaTrapezio(q0, q1));
        }

        public void AggiungiCaricoTrapezioPianoXY(Fs3CarAstaTrapezio fn)
        {
            m_qty.Add(fn);
        }

        public void InserisciCaricoTrapezioPianoXY(double q0, double q1, int ind)
        {
            InserisciCaricoTrapezioPianoXY(new Fs3CarAstaTrapezio(q0, q1), ind);
        }

        /// <summary>
        /// Behaves like List&lt;T&gt;.Insert. Passing ind equal to Count appends; any value outside
        /// 0..Count throws ArgumentOutOfRangeException.
        /// </summary>
        public void InserisciCaricoTrapezioPianoXY(Fs3CarAstaTrapezio fn, int ind)
        {
            m_qty.Insert(ind, fn);
        }

        /// <summary>
        /// Removes the last load. On an empty list Count - 1 is -1, so RemoveAt throws
        /// ArgumentOutOfRangeException.
        /// </summary>
        public void RimuoviCaricoTrapezioPianoXY()
        {
            m_qty.RemoveAt(m_qty.Count - 1);
        }

        /// <summary>
        /// Removes by position and shifts every later load down one index.
        /// </summary>
        public void EliminaCaricoTrapezioPianoXY(int ind)
        {
            m_qty.RemoveAt(ind);
        }

        public void SvuotaCarichiTrapeziPianoXY()
        {
            m_qty.Clear();
        }

        /// <summary>
        /// The same set of add, insert, remove and clear operations, applied to the XZ list.
        /// </summary>
        public void AggiungiCaricoTrapezioPianoXZ(double q0, double q1)
        {
            AggiungiCaricoTrapezioPianoXZ(new Fs3CarAstaTrapezio(q0, q1));
        }

        public void AggiungiCaricoTrapezioPianoXZ(Fs3CarAstaTrapezio fn)
        {
            m_qtz.Add(fn);
        }

        public void InserisciCaricoTrapezioPianoXZ(double q0, double q1, int ind)
        {
            InserisciCaricoTrapezioPianoXZ(new Fs3CarAstaTrapezio(q0, q1), ind);
        }

        public void InserisciCaricoTrapezioPianoXZ(Fs3CarAstaTrapezio fn, int ind)
        {
            m_qtz.Insert(ind, fn);
        }

        public void RimuoviCaricoTrapezioPianoXZ()
        {
            m_qtz.RemoveAt(m_qtz.Count - 1);
        }

        public void EliminaCaricoTrapezioPianoXZ(int ind)
        {
            m_qtz.RemoveAt(ind);
        }

        public void SvuotaCarichiTrapeziPianoXZ()
        {
            m_qtz.Clear();
        }

        /// <summary>
        /// The same operations again for the axial list; p0 and p1 are wrapped exactly like q0 and
        /// q1.
        /// </summary>
        public void AggiungiCaricoTrapezioX(double p0, double p1)
        {
            AggiungiCaricoTrapezioX(new Fs3CarAstaTrapezio(p0, p1));
        }

        public void AggiungiCaricoTrapezioX(Fs3CarAstaTrapezio fn)
        {
            m_qtx.Add(fn);
        }

        public void InserisciCaricoTrapezioX(double p0, double p1, int ind)
        {
            InserisciCaricoTrapezioX(new Fs3CarAstaTrapezio(p0, p1), ind);
        }

        public void InserisciCaricoTrapezioX(Fs3CarAstaTrapezio fn, int ind)
        {
            m_qtx.Insert(ind, fn);
        }

        public void RimuoviCaricoTrapezioX()
        {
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

        /// <summary>
        /// Returns the local displacement (u, v, w) of the section at abscissa x, measured from
        /// node 0. It builds three independent parts: axial from m_qtx, XY bending from m_qty and
        /// XZ bending from m_qtz. The nodes must already hold their displacements and rotations. x
        /// is not clamped here, unlike in PuntoSuTrave.
        /// </summary>
        public G3dVettore Spostamento(double x)
        {
            if (NumeroNodi != 2 || base[0] is null || base[1] is null)
                return G3dVettore.Zero;
            double s0;
            double sy0;
            double sz0;
            double r0;
            double ry0;
            double rz0;
            double s1;
            double sy1;
            double sz1;
            double r1;
            double ry1;
            double rz1;
            // Twelve local end values, projected by SpostamentiLocali: the translations and
            // rotations at node 0 (suffix 0), then those at node 1 (suffix 1).
            SpostamentiLocali(out s0, out sy0, out sz0, out r0, out ry0, out rz0, out s1, out sy1, out sz1, out r1, out ry1, out rz1);
            double lun = Lunghezza();
            // After RisultanteCarichiTrapezi, the vl... names hold the start and end load
            // intensities. vflzou and vflyou are scratch values reused by both bending parts; each
            // part writes them before it reads them.
            double vlyein = default;
            double vlyeou = default;
            double vlzein = default;
            double vlzeou = default;
            double vlxein;
            double vlxeou;
            double vflyou;
            double vflyi;
            double vflyj;
            double vflzou;
            double vflzi;
            double vflzj;
            double u;
            double v;
            double w;

            // calcolo spostamenti trave lungo asse (punto x)
            vlxein = 0d;
            vlxeou = 0d;
            // Combines every axial trapezoidal load into one start intensity and one end
            // intensity, returned through the ref arguments. The zeros assigned just above are
            // their starting values.
            Fs3.RisultanteCarichiTrapezi(m_qtx, ref vlxein, ref vlxeou);
            // The test is strictly greater than zero, so a modulus of exactly 0 uses the bar
            // formula without foundation.
            if (m_kx > 0d)
            {
                u = Sdc.WinklerDeformazioneAssialeTrave(lun, m_Ax, m_E, m_kx, s0, s1, vlxein, vlxeou, x);
            }
            else
            {
                u = Sdc.DeformazioneAssialeTrave(lun, m_Ax, m_E, s0, s1, vlxein, vlxeou, x);
            }

            // calcolo spostamenti trave ortogonali ad asse (punto x)
            vlyein = 0d;
            vlyeou = 0d;
            Fs3.RisultanteCarichiTrapezi(m_qty, ref vlyein, ref vlyeou);
            // With a foundation, v is found by superposition. The end displacements and rotations
            // produced by the linear load alone are subtracted from the node values. The 4x4 terms
            // from TerminiRigidezzaTraveWinklerInf turn those four residuals into four end
            // actions. Each action is evaluated at the section, and the results are summed.
            if (m_ky > 0d)
            {
                double vflyi0 = default;
                double vflyi1 = default;
                double vflyj0 = default;
                double vflyj1 = default;
                // The outputs arrive in this order: start displacement, end displacement, start
                // rotation, end rotation, following the parameter order of SpostamentiWinkCarLinY.
                SpostamentiWinkCarLinY(lun, vlyein, vlyeou, ref vflyi0, ref vflyi1, ref vflyj0, ref vflyj1);
                // The residuals are ordered start displacement, start rotation, end displacement,
                // end rotation. This is the same order as the rows of the 4x4 terms and as indices
                // 1, 5, 7 and 11 of the local matrix.
                double vsyi = sy0 - vflyi0;
                double vsyj = sy1 - vflyi1;
                double vrzi = rz0 - vflyj0;
                double vrzj = rz1 - vflyj1;
                double a11 = default;
                double a21 = default;
                double a31 = default;
                double a41 = default;
                double a12 = default;
                double a22 = default;
                double a32 = default;
                double a42 = default;
                double a13 = default;
                double a23 = default;
                double a33 = default;
                double a43 = default;
                double a14 = default;
                double a24 = default;
                double a34 = default;
                double a44 = default;
                Fs2.TerminiRigidezzaTraveWinklerInf(lun, m_Jz, m_E, m_ky, ref a11, ref a12, ref a13, ref a14, ref a21, ref a22, ref a23, ref a24
                    , ref a31, ref a32, ref a33, ref a34, ref a41, ref a42, ref a43, ref a44);
                // Multiplies the matrix by the residual vector. Rows 1 and 3 feed the
                // WinklerInfCarConSpoY calls, and rows 2 and 4 feed the WinklerInfCopConSpoY
                // calls.
                vflyi = a11 * vsyi + a12 * vrzi + a13 * vsyj + a14 * vrzj;
                vflyou = a21 * vsyi + a22 * vrzi + a23 * vsyj + a24 * vrzj;
                vflyj = a31 * vsyi + a32 * vrzi + a33 * vsyj + a34 * vrzj;
                vflzou = a41 * vsyi + a42 * vrzi + a43 * vsyj + a44 * vrzj;
                // Start-side terms use the distance x, held at no less than 1e-10. End-side terms
                // use x - lun, held at no more than -1e-10, so each end's term is always evaluated
                // strictly on its own side. Example with lun = 4: at x = 0 the start terms get
                // 1e-10 and the end terms get -4; at x = 4 the start terms get 4 and the end terms
                // get -1e-10.
                v = Sdc.WinklerInfCarConSpoY(m_E, m_Jz, m_ky, vflyi, Math.Max(x, 1e-10));
                v = v + Sdc.WinklerInfCopConSpoY(m_E, m_Jz, m_ky, vflyou, Math.Max(x, 1e-10));
                v = v + Sdc.WinklerInfCarConSpoY(m_E, m_Jz, m_ky, vflyj, Math.Min(x - lun, -1e-10));
                v = v + Sdc.WinklerInfCopConSpoY(m_E, m_Jz, m_ky, vflzou, Math.Min(x - lun, -1e-10));
                // Adds back the load-only displacement, interpolated linearly between its two end
                // values. With vflyi0 = 0.002, vflyi1 = 0.004, lun = 4 and x = 1, it adds 0.002 +
                // 1 * 0.002 / 4 = 0.0025. The load-only end rotations appear only in the residuals
                // above.
                v = v + vflyi0 + x * (vflyi1 - vflyi0) / lun;
            }
            else
            {
                // Without a foundation, one call gives the displacement from the end rotations,
                // the end displacements and the two load intensities.
                v = Sdc.LineaElasticaTrave(lun, m_Jz, m_E, rz0, sy0, rz1, sy1, vlyein, vlyeou, x);
            }

            vlzein = 0d;
            vlzeou = 0d;
            Fs3.RisultanteCarichiTrapezi(m_qtz, ref vlzein, ref vlzeou);
            // The XZ part mirrors the XY part, with m_Jy, m_kz, the m_qtz loads and ry in place of
            // rz. It calls the same Sdc functions that the XY part uses.
            if (m_kz > 0d)
            {
                double vflzi0 = default;
                double vflzi1 = default;
                double vflzj0 = default;
                double vflzj1 = default;
                SpostamentiWinkCarLinZ(lun, vlzein, vlzeou, ref vflzi0, ref vflzi1, ref vflzj0, ref vflzj1);
                double vszi = sz0 - vflzi0;
                double vszj = sz1 - vflzi1;
                double vryi = ry0 - vflzj0;
                double vryj = ry1 - vflzj1;
                double b11 = default;
                double b21 = default;
                double b31 = default;
                double b41 = default;
                double b12 = default;
                double b22 = default;
                double b32 = default;
                double b42 = default;
                double b13 = default;
                double b23 = default;
                double b33 = default;
                double b43 = default;
                double b14 = default;
                double b24 = default;
                double b34 = default;
                double b44 = default;
                Fs2.TerminiRigidezzaTraveWinklerInf(lun, m_Jy, m_E, m_kz, ref b11, ref b12, ref b13, ref b14, ref b21, ref b22, ref b23, ref b24, ref b31, ref b32, ref b33, ref b34, ref b41, ref b42, ref b43, ref b44);
                vflzi = b11 * vszi + b12 * vryi + b13 * vszj + b14 * vryj;
                vflzou = b21 * vszi + b22 * vryi + b23 * vszj + b24 * vryj;
                vflzj = b31 * vszi + b32 * vryi + b33 * vszj + b34 * vryj;
                vflyou = b41 * vszi + b42 * vryi + b43 * vszj + b44 * vryj;
                w = Sdc.WinklerInfCarConSpoY(m_E, m_Jy, m_kz, vflzi, Math.Max(x, 1e-10));
                w = w + Sdc.WinklerInfCopConSpoY(m_E, m_Jy, m_kz, vflzou, Math.Max(x, 1e-10));
                w = w + Sdc.WinklerInfCarConSpoY(m_E, m_Jy, m_kz, vflzj, Math.Min(x - lun, -1e-10));
                w = w + Sdc.WinklerInfCopConSpoY(m_E, m_Jy, m_kz, vflyou, Math.Min(x - lun, -1e-10));
                w = w + vflzi0 + x * (vflzi1 - vflzi0) / lun;
            }
            else
            {
                w = Sdc.LineaElasticaTrave(lun, m_Jy, m_E, ry0, sz0, ry1, sz1, vlzein, vlzeou, x);
            }

            // The components are in local axes. PuntoSuTrave(x, coed) maps them to global
            // coordinates.
            var vs = new G3dVettore(u, v, w);
            return vs;
        }

        /// <summary>
        /// Returns the internal actions at abscissa x, in local axes. NorX comes from the axial
        /// part, MomZ and NorY from the XY part, MomY and NorZ from the XZ part, and MomX from the
        /// torsion call. It reuses the decomposition, end residuals and clamped distances of
        /// Spostamento, calling the Mom and Tag functions in place of the displacement ones.
        /// </summary>
        public SdcSestettoSol Sollecitazioni(double x)
        {
            // All six values start at zero, so a missing node returns a zero sestet.
            var s = new SdcSestettoSol(0d, 0d, 0d, 0d, 0d, 0d);
            if (NumeroNodi != 2 || base[0] is null || base[1] is null)
                return s;
            double s0;
            double sy0;
            double sz0;
            double r0;
            double ry0;
            double rz0;
            double s1;
            double sy1;
            double sz1;
            double r1;
            double ry1;
            double rz1;
            SpostamentiLocali(out s0, out sy0, out sz0, out r0, out ry0, out rz0, out s1, out sy1, out sz1, out r1, out ry1, out rz1);
            double lun = Lunghezza();
            double vlxein;
            double vlxeou;
            double vflyein;
            double vflyou;
            double vflyj = default;
            double vflyi;
            double vflyo;
            double vflzein;
            double vflzei = default;
            double vflzou;
            double vflzj = default;
            double vflzi;
            double vflzo;
            double vflxein;
            double vflxou;

            // calcolo sollecitazioni trave lungo asse (sezione con ascissa x)
            vlxein = 0d;
            vlxeou = 0d;
            Fs3.RisultanteCarichiTrapezi(m_qtx, ref vlxein, ref vlxeou);
            if (m_kx > 0d)
            {
                s.NorX = Sdc.WinklerSforzoNormaleTrave(lun, m_Ax, m_E, m_kx, s0, s1, vlxein, vlxeou, x);
            }
            else
            {
                s.NorX = Sdc.SforzoNormaleTrave(lun, m_Ax, m_E, s0, s1, vlxein, vlxeou, x);
            }

            // calcolo sollecitazioni trave ortogonali ad asse (sezione con ascissa x)
            vflyein = 0d;
            vflyou = 0d;
            Fs3.RisultanteCarichiTrapezi(m_qty, ref vflyein, ref vflyou);
            if (m_ky > 0d)
            {
                double vflyi0 = default;
                double vflyi1 = default;
                double vflyj0 = default;
                double vflyj1 = default;
                SpostamentiWinkCarLinY(lun, vflyein, vflyou, ref vflyi0, ref vflyi1, ref vflyj0, ref vflyj1);
                double vsyi = sy0 - vflyi0;
                double vsyj = sy1 - vflyi1;
                double vrzi = rz0 - vflyj0;
                double vrzj = rz1 - vflyj1;
                double a11 = default;
                double a21 = default;
                double a31 = default;
                double a41 = default;
                double a12 = default;
                double a22 = default;
                double a32 = default;
                double a42 = default;
                double a13 = default;
                double a23 = default;
                double a33 = default;
                double a43 = default;
                double a14 = default;
                double a24 = default;
                double a34 = default;
                double a44 = default;
                Fs2.TerminiRigidezzaTraveWinklerInf(lun, m_Jz, m_E, m_ky, ref a11, ref a12, ref a13, ref a14, ref a21, ref a22, ref a23, ref a24
                    , ref a31, ref a32, ref a33, ref a34, ref a41, ref a42, ref a43, ref a44);
                vflyi = a11 * vsyi + a12 * vrzi + a13 * vsyj + a14 * vrzj;
                vflyo = a21 * vsyi + a22 * vrzi + a23 * vsyj + a24 * vrzj;
                vflyj = a31 * vsyi + a32 * vrzi + a33 * vsyj + a34 * vrzj;
                vflyou = a41 * vsyi + a42 * vrzi + a43 * vsyj + a44 * vrzj;
                // Same superposition as in Spostamento. The moment sums reuse the four end
                // actions, and the Tag sums below reuse them again with the same clamped
                // distances.
                s.MomZ = Sdc.WinklerInfCarConMom(m_E, m_Jz, m_ky, vflyi, Math.Max(x, 1e-10));
                s.MomZ = s.MomZ + Sdc.WinklerInfCopConMom(m_E, m_Jz, m_ky, vflyo, Math.Max(x, 1e-10));
                s.MomZ = s.MomZ + Sdc.WinklerInfCarConMom(m_E, m_Jz, m_ky, vflyj, Math.Min(x - lun, -1e-10));
                s.MomZ = s.MomZ + Sdc.WinklerInfCopConMom(m_E, m_Jz, m_ky, vflyou, Math.Min(x - lun, -1e-10));
                vflyein = Sdc.WinklerInfCarConTag(m_E, m_Jz, m_ky, vflyi, Math.Max(x, 1e-10));
                vflyein = vflyein + Sdc.WinklerInfCopConTag(m_E, m_Jz, m_ky, vflyo, Math.Max(x, 1e-10));
                vflyein = vflyein + Sdc.WinklerInfCarConTag(m_E, m_Jz, m_ky, vflyj, Math.Min(x - lun, -1e-10));
                vflyein = vflyein + Sdc.WinklerInfCopConTag(m_E, m_Jz, m_ky, vflyou, Math.Min(x - lun, -1e-10));
            }
            else
            {
                // Both calls read vflyein as the start load intensity. This works because the
                // second call's result is stored into vflyein only after its arguments have been
                // read.
                s.MomZ = Sdc.MomentoFlettenteTrave(lun, m_Jz, m_E, rz0, sy0, rz1, sy1, vflyein, vflyou, x);
                vflyein = Sdc.SforzoDiTaglioTrave(lun, m_Jz, m_E, rz0, sy0, rz1, sy1, vflyein, vflyou, x);
            }

            // The XZ part keeps its start load in vflzein and writes its result to vflzei, so
            // nothing it still needs is overwritten.
            vflzein = 0d;
            vflzou = 0d;
            Fs3.RisultanteCarichiTrapezi(m_qtz, ref vflzein, ref vflzou);
            if (m_kz > 0d)
            {
                double vflzi0 = default;
                double vflzi1 = default;
                double vflzj0 = default;
                double vflzj1 = default;
                SpostamentiWinkCarLinZ(lun, vflzein, vflzou, ref vflzi0, ref vflzi1, ref vflzj0, ref vflzj1);
                double vszi = sz0 - vflzi0;
                double vszj = sz1 - vflzi1;
                double vryi = ry0 - vflzj0;
                double vryj = ry1 - vflzj1;
                double b11 = default;
                double b21 = default;
                double b31 = default;
                double b41 = default;
                double b12 = default;
                double b22 = default;
                double b32 = default;
                double b42 = default;
                double b13 = default;
                double b23 = default;
                double b33 = default;
                double b43 = default;
                double b14 = default;
                double b24 = default;
                double b34 = default;
                double b44 = default;
                Fs2.TerminiRigidezzaTraveWinklerInf(lun, m_Jy, m_E, m_kz, ref b11, ref b12, ref b13, ref b14, ref b21, ref b22, ref b23, ref b24, ref b31, ref b32, ref b33, ref b34, ref b41, ref b42, ref b43, ref b44);
                vflzi = b11 * vszi + b12 * vryi + b13 * vszj + b14 * vryj;
                vflzo = b21 * vszi + b22 * vryi + b23 * vszj + b24 * vryj;
                vflzj = b31 * vszi + b32 * vryi + b33 * vszj + b34 * vryj;
                vflzou = b41 * vszi + b42 * vryi + b43 * vszj + b44 * vryj;
                s.MomY = Sdc.WinklerInfCarConMom(m_E, m_Jy, m_kz, vflzi, Math.Max(x, 1e-10));
                s.MomY = s.MomY + Sdc.WinklerInfCopConMom(m_E, m_Jy, m_kz, vflzo, Math.Max(x, 1e-10));
                s.MomY = s.MomY + Sdc.WinklerInfCarConMom(m_E, m_Jy, m_kz, vflzj, Math.Min(x - lun, -1e-10));
                s.MomY = s.MomY + Sdc.WinklerInfCopConMom(m_E, m_Jy, m_kz, vflzou, Math.Min(x - lun, -1e-10));
                vflzei = Sdc.WinklerInfCarConTag(m_E, m_Jy, m_kz, vflzi, Math.Max(x, 1e-10));
                vflzei = vflzei + Sdc.WinklerInfCopConTag(m_E, m_Jy, m_kz, vflzo, Math.Max(x, 1e-10));
                vflzei = vflzei + Sdc.WinklerInfCarConTag(m_E, m_Jy, m_kz, vflzj, Math.Min(x - lun, -1e-10));
                vflzei = vflzei + Sdc.WinklerInfCopConTag(m_E, m_Jy, m_kz, vflzou, Math.Min(x - lun, -1e-10));
            }
            else
            {
                s.MomY = Sdc.MomentoFlettenteTrave(lun, m_Jy, m_E, ry0, sz0, ry1, sz1, vflzein, vflzou, x);
                vflzei = Sdc.SforzoDiTaglioTrave(lun, m_Jy, m_E, ry0, sz0, ry1, sz1, vflzein, vflzou, x);
            }

            // calcolo sollecitazioni torcenti (sezione con ascissa x)
            vflxein = 0d;
            vflxou = 0d;
            s.MomX = Sdc.MomentoTorcenteTrave(lun, m_Jx, m_G, r0, r1, vflxein, vflxou, x);
            s.NorY = vflyein;
            s.NorZ = vflzei;
            return s;
        }

        /// <summary>
        /// Returns the global point on the undeformed axis at abscissa x, clamped to the element. x
        /// ≤ 0 gives node 0, x ≥ lun gives node 1, and zero length gives node 0. Otherwise the
        /// point is node 0 plus the node difference scaled by x / lun. With lun = 5 and x = 2, it
        /// lies 0.4 of the way to node 1.
        /// </summary>
        public G3dPunto PuntoSuTrave(double x)
        {
            if (!(NumeroNodi != 2 || base[0] is null || base[1] is null))
            {
                G3dPunto p0;
                double lun = Lunghezza();
                if (lun <= 0d)
                    return base[0].Coordinate;
                if (x <= 0d)
                    return base[0].Coordinate;
                if (x >= lun)
                    return base[1].Coordinate;
                var v = base[1].Coordinate - base[0].Coordinate;
                p0 = base[0].Coordinate;
                p0 = p0 + v * (x / lun);
                return p0;
            }
            else
                return G3dPunto.Zero;
        }

        /// <summary>
        /// Returns the deformed position: the undeformed point plus the local displacement from
        /// Spostamento, scaled by coed and summed along the local axes. With coed = 0 it returns
        /// the undeformed point. Only the undeformed point is clamped; Spostamento receives x as
        /// given.
        /// </summary>
        public G3dPunto PuntoSuTrave(double x, double coed)
        {
            if (!(NumeroNodi != 2 || base[0] is null || base[1] is null))
            {
                G3dVettore v;
                G3dPunto pu = PuntoSuTrave(x); // coordinate punto dalla trave indeformata
                G3dVettore vx;
                G3dVettore vz;
                G3dVettore vy;
                vx = VersoreAsseX();
                vz = VersoreAsseZ(vx);
                vy = VersoreAsseY(vx, vz);
                v = Spostamento(x) * coed;
                return pu + (vx * v.u + vy * v.v + vz * v.w);
            }
            else
                return G3dPunto.Zero;
        }

        /// <summary>
        /// Thin wrappers that choose m_ky or m_kz and forward to Fs2.SpostamentiCarTraTraveWinkler.
        /// Their ref outputs are start displacement, end displacement, start rotation and end
        /// rotation.
        /// </summary>
        private void SpostamentiWinkCarLinY(double lun, double q0, double q1, ref double sy0, ref double sy1, ref double rz0, ref double rz1)
        {
            Fs2.SpostamentiCarTraTraveWinkler(lun, m_ky, q0, q1, ref sy0, ref sy1, ref rz0, ref rz1);
        }

        private void SpostamentiWinkCarLinZ(double lun, double q0, double q1, ref double sz0, ref double sz1, ref double ry0, ref double ry1)
        {
            Fs2.SpostamentiCarTraTraveWinkler(lun, m_kz, q0, q1, ref sz0, ref sz1, ref ry0, ref ry1);
        }

        /// <summary>
        /// Computes the known terms for the XY loads, named after the local indices 1, 5, 7 and 11
        /// they fill. Both branches combine m_qty in the same way; only the Fs2 routine differs,
        /// chosen by m_ky &gt; 0. The length is also passed out.
        /// </summary>
        private void TerminiNotiCarichiTrapeziXY(out double lun, out double tn1, out double tn5, out double tn7, out double tn11)
        {
            lun = Lunghezza();
            tn1 = 0d;
            tn5 = 0d;
            tn7 = 0d;
            tn11 = 0d;
            if (m_ky > 0d)
            {
                var vqyein = 0d;
                var vqyeou = 0d;
                Fs3.RisultanteCarichiTrapezi(m_qty, ref vqyein, ref vqyeou);
                Fs2.TerminiNotiCarTraTraveWinkler(vqyein, vqyeou, lun, m_Jz, m_E, m_ky, ref tn1, ref tn5, ref tn7, ref tn11);
            }
            else
            {
                var vqyein = 0d;
                var vqyeou = 0d;
                Fs3.RisultanteCarichiTrapezi(m_qty, ref vqyein, ref vqyeou);
                Fs2.TerminiNotiCarTraTraveIncInc(vqyein, vqyeou, lun, ref tn1, ref tn5, ref tn7, ref tn11);
            }
        }

        /// <summary>
        /// Same as above for the XZ loads on indices 2, 4, 8 and 10, with the branch chosen by m_kz
        /// &gt; 0.
        /// </summary>
        private void TerminiNotiCarichiTrapeziXZ(out double lun, out double tn2, out double tn4, out double tn8, out double tn10)
        {
            lun = Lunghezza();
            tn2 = 0d;
            tn4 = 0d;
            tn8 = 0d;
            tn10 = 0d;
            if (m_kz > 0d)
            {
                var vqzein = 0d;
                var vqzeou = 0d;
                Fs3.RisultanteCarichiTrapezi(m_qtz, ref vqzein, ref vqzeou);
                Fs2.TerminiNotiCarTraTraveWinkler(vqzein, vqzeou, lun, m_Jy, m_E, m_kz, ref tn2, ref tn4, ref tn8, ref tn10);
            }
            else
            {
                var vqzein = 0d;
                var vqzeou = 0d;
                Fs3.RisultanteCarichiTrapezi(m_qtz, ref vqzein, ref vqzeou);
                Fs2.TerminiNotiCarTraTraveIncInc(vqzein, vqzeou, lun, ref tn2, ref tn4, ref tn8, ref tn10);
            }
        }

        /// <summary>
        /// Axial known terms for indices 0 and 6, with the branch chosen by m_kx &gt; 0. The plain
        /// branch receives them into locals and then copies them out.
        /// </summary>
        private void TerminiNotiCarichiTrapeziX(out double lun, out double tn0, out double tn6)
        {
            lun = Lunghezza();
            tn0 = 0d;
            tn6 = 0d;
            if (m_kx > 0d)
            {
                var vqxein = 0d;
                var vqxeou = 0d;
                Fs3.RisultanteCarichiTrapezi(m_qtx, ref vqxein, ref vqxeou);
                Fs2.TerminiNotiCarLonTraveWinkler(vqxein, vqxeou, lun, m_Ax, m_E, m_kx, ref tn0, ref tn6);
            }
            else
            {
                var vqxein = 0d;
                var vqxeou = 0d;
                Fs3.RisultanteCarichiTrapezi(m_qtx, ref vqxein, ref vqxeou);
                double vqxind0 = default;
                double vqxind1 = default;
                Fs2.TerminiNotiCarLonTraveIncInc(vqxein, vqxeou, lun, ref vqxind0, ref vqxind1);
                tn0 = vqxind0;
                tn6 = vqxind1;
            }
        }

        /// <summary>
        /// Assembles the 12x12 local matrix in four blocks that share no index: axial on 0 and 6,
        /// XY bending on 1, 5, 7 and 11, XZ bending on 2, 4, 8 and 10, and torsion on 3 and 9.
        /// Index k and k + 6 are the same quantity at node 0 and node 1. Each block uses foundation
        /// or plain terms according to its modulus. No entry outside these blocks is written, and
        /// there is no node check.
        /// </summary>
        private MatMatrice MatriceLocale()
        {
            double l;
            var m = new MatMatrice(12, 12);
            l = Lunghezza();
            double a11 = default;
            double a21 = default;
            double a31 = default;
            double a41 = default;
            if (m_kx > 0d)
            {
                // The foundation axial terms come as four separate values and are placed exactly
                // as given, without forcing symmetry.
                Fs2.TerminiRigidezzaTraveWinkler(l, m_Ax, m_E, m_kx, ref a11, ref a21, ref a31, ref a41);
                m[0, 0] = a11;
                m[0, 6] = a21;
                m[6, 0] = a31;
                m[6, 6] = a41;
            }
            else
            {
                // Plain bar: one value a11, with -a11 coupling the two ends. Example: a11 = 1000
                // gives rows (1000, -1000) and (-1000, 1000) on indices 0 and 6.
                Fs2.TerminiRigidezzaTraveLon(l, m_Ax, m_E, ref a11);
                m[0, 0] = a11;
                m[0, 6] = -a11;
                m[6, 0] = m[0, 6];
                m[6, 6] = a11;
            }

            double b11 = default;
            double b21 = default;
            double b31 = default;
            double b41 = default;
            double b12 = default;
            double b22 = default;
            double b32 = default;
            double b42 = default;
            double b13 = default;
            double b23 = default;
            double b33 = default;
            double b43 = default;
            double b14 = default;
            double b24 = default;
            double b34 = default;
            double b44 = default;
            if (m_ky > 0d)
            {
                // The sixteen foundation terms are copied row by row. The row and column order 1,
                // 5, 7, 11 matches the residual order used in Spostamento and Sollecitazioni.
                Fs2.TerminiRigidezzaTraveWinkler(l, m_Jz, m_E, m_ky, ref b11, ref b12, ref b13, ref b14, ref b21, ref b22, ref b23, ref b24, ref b31, ref b32, ref b33, ref b34, ref b41, ref b42, ref b43, ref b44);
                m[1, 1] = b11;
                m[1, 5] = b12;
                m[1, 7] = b13;
                m[1, 11] = b14;
                m[5, 1] = b21;
                m[5, 5] = b22;
                m[5, 7] = b23;
                m[5, 11] = b24;
                m[7, 1] = b31;
                m[7, 5] = b32;
                m[7, 7] = b33;
                m[7, 11] = b34;
                m[11, 1] = b41;
                m[11, 5] = b42;
                m[11, 7] = b43;
                m[11, 11] = b44;
            }
            else
            {
                double c11 = default;
                double c21 = default;
                double c31 = default;
                double c41 = default;
                // Four plain terms fill a symmetric block. c41 sits on both translation diagonals
                // and c21 on both rotation diagonals. c31 couples translations with rotations
                // using the signs shown, and c11 couples the two end rotations. Lower entries copy
                // upper ones.
                Fs2.TerminiRigidezzaTraveTraIncInc(l, m_Jz, m_E, ref c11, ref c21, ref c31, ref c41);
                m[1, 1] = c41;
                m[1, 5] = c31;
                m[1, 7] = -c41;
                m[1, 11] = c31;
                m[5, 1] = m[1, 5];
                m[5, 5] = c21;
                m[5, 7] = -c31;
                m[5, 11] = c11;
                m[7, 1] = m[1, 7];
                m[7, 5] = m[5, 7];
                m[7, 7] = c41;
                m[7, 11] = -c31;
                m[11, 1] = m[1, 11];
                m[11, 5] = m[5, 11];
                m[11, 7] = m[7, 11];
                m[11, 11] = c21;
            }

            double d11 = default;
            double d21 = default;
            double d31 = default;
            double d41 = default;
            double d12 = default;
            double d22 = default;
            double d32 = default;
            double d42 = default;
            double d13 = default;
            double d23 = default;
            double d33 = default;
            double d43 = default;
            double d14 = default;
            double d24 = default;
            double d34 = default;
            double d44 = default;
            if (m_kz > 0d)
            {
                Fs2.TerminiRigidezzaTraveWinkler(l, m_Jy, m_E, m_kz, ref d11, ref d12, ref d13, ref d14, ref d21, ref d22, ref d23, ref d24, ref d31, ref d32, ref d33, ref d34, ref d41, ref d42, ref d43, ref d44);
                m[2, 2] = d11;
                m[2, 4] = d12;
                m[2, 8] = d13;
                m[2, 10] = d14;
                m[4, 2] = d21;
                m[4, 4] = d22;
                m[4, 8] = d23;
                m[4, 10] = d24;
                m[8, 2] = d31;
                m[8, 4] = d32;
                m[8, 8] = d33;
                m[8, 10] = d34;
                m[10, 2] = d41;
                m[10, 4] = d42;
                m[10, 8] = d43;
                m[10, 10] = d44;
            }
            else
            {
                double e11 = default;
                double e21 = default;
                double e31 = default;
                double e41 = default;
                // The XZ block uses the same placement and signs as the plain XY block, with the e
                // terms computed from m_Jy.
                Fs2.TerminiRigidezzaTraveTraIncInc(l, m_Jy, m_E, ref e11, ref e21, ref e31, ref e41);
                m[2, 2] = e41;
                m[2, 4] = e31;
                m[2, 8] = -e41;
                m[2, 10] = e31;
                m[4, 2] = m[2, 4];
                m[4, 4] = e21;
                m[4, 8] = -e31;
                m[4, 10] = e11;
                m[8, 2] = m[2, 8];
                m[8, 4] = m[4, 8];
                m[8, 8] = e41;
                m[8, 10] = -e31;
                m[10, 2] = m[2, 10];
                m[10, 4] = m[4, 10];
                m[10, 8] = m[8, 10];
                m[10, 10] = e21;
            }

            double f = default;
            // Torsion acts as a two-node spring: f on both diagonals and -f between indices 3 and
            // 9.
            Fs3.TerminiRigidezzaTraveTor(l, m_Jx, m_G, ref f);
            m[3, 3] = f;
            m[3, 9] = -f;
            m[9, 3] = m[3, 9];
            m[9, 9] = f;
            return m;
        }

        /// <summary>
        /// Builds the same local axes as SpostamentiLocali and lets Fs3.MatriceTrasformazioneAsta
        /// form the matrix. The dalag flag is passed through unchanged; CalcolaRigidezza passes
        /// true.
        /// </summary>
        private MatMatrice MatriceTrasformazione(bool dalag)
        {
            G3dVettore vkx = VersoreAsseX();
            G3dVettore vkz = VersoreAsseZ(vkx);
            G3dVettore vky = VersoreAsseY(vkx, vkz);
            return Fs3.MatriceTrasformazioneAsta(vkx, vky, vkz, dalag);
        }

        /// <summary>
        /// Projects each node's global displacement and rotation onto the local axes by dot
        /// products with vkx, vky and vkz. It reads base[0] and base[1] without a null check, so
        /// callers must test the nodes first, as Spostamento and Sollecitazioni do. Example: with
        /// vkx = (0, 1, 0), a node moved by (0, 0.01, 0) gives sx = 0.01.
        /// </summary>
        private void SpostamentiLocali(out double sx0, out double sy0, out double sz0, out double rx0, out double ry0, out double rz0
                                           , out double sx1, out double sy1, out double sz1, out double rx1, out double ry1, out double rz1)
        {
            // valuta componenti locali spostamenti
            G3dVettore vkx = VersoreAsseX();
            G3dVettore vkz = VersoreAsseZ(vkx);
            G3dVettore vky = VersoreAsseY(vkx, vkz);
            sx0 = vkx.u * base[0].SpostamentoX + vkx.v * base[0].SpostamentoY + vkx.w * base[0].SpostamentoZ;
            sy0 = vky.u * base[0].SpostamentoX + vky.v * base[0].SpostamentoY + vky.w * base[0].SpostamentoZ;
            sz0 = vkz.u * base[0].SpostamentoX + vkz.v * base[0].SpostamentoY + vkz.w * base[0].SpostamentoZ;
            rx0 = vkx.u * base[0].RotazioneX + vkx.v * base[0].RotazioneY + vkx.w * base[0].RotazioneZ;
            ry0 = vky.u * base[0].RotazioneX + vky.v * base[0].RotazioneY + vky.w * base[0].RotazioneZ;
            rz0 = vkz.u * base[0].RotazioneX + vkz.v * base[0].RotazioneY + vkz.w * base[0].RotazioneZ;
            sx1 = vkx.u * base[1].SpostamentoX + vkx.v * base[1].SpostamentoY + vkx.w * base[1].SpostamentoZ;
            sy1 = vky.u * base[1].SpostamentoX + vky.v * base[1].SpostamentoY + vky.w * base[1].SpostamentoZ;
            sz1 = vkz.u * base[1].SpostamentoX + vkz.v * base[1].SpostamentoY + vkz.w * base[1].SpostamentoZ;
            rx1 = vkx.u * base[1].RotazioneX + vkx.v * base[1].RotazioneY + vkx.w * base[1].RotazioneZ;
            ry1 = vky.u * base[1].RotazioneX + vky.v * base[1].RotazioneY + vky.w * base[1].RotazioneZ;
            rz1 = vkz.u * base[1].RotazioneX + vkz.v * base[1].RotazioneY + vkz.w * base[1].RotazioneZ;
        }

        /// <summary> True se sull'elemento e' applicato almeno un carico. </summary>
        protected internal override bool Caricato
        {
            // CalcolaForzeNodali reads this to skip the known-term work when all three lists are
            // empty.
            get
            {
                if (m_qty.Count <= 0 && m_qtz.Count <= 0 && m_qtx.Count <= 0)
                {
                    return false;
                }
                else
                    return true;
            }
        }

        /// <summary>
        /// Writes the global matrix into the caller's m, combining the local matrix with the
        /// transformation built with dalag true. Both are rebuilt on every call, so changed
        /// properties, angle or node positions take effect at the next call.
        /// </summary>
        protected internal override void CalcolaRigidezza(MatMatrice m)
        {
            MatMatrice me;
            MatMatrice mt;
            me = MatriceLocale();
            mt = MatriceTrasformazione(true);
            MatMatrici.MoltiplicaMatriciBCBt(m, mt, me, false);
        }

        protected internal override void CalcolaForzeNodali(MatVettore v)
        {
            // Every entry is zeroed first, because the sums below add onto v and an unloaded
            // element must report all zeros.
            v[0] = 0d;
            v[1] = 0d;
            v[2] = 0d;
            v[3] = 0d;
            v[4] = 0d;
            v[5] = 0d;
            v[6] = 0d;
            v[7] = 0d;
            v[8] = 0d;
            v[9] = 0d;
            v[10] = 0d;
            v[11] = 0d;
            if (!Caricato)
                return;
            double l = default;
            double tnx0 = default;
            double tnx6 = default;
            TerminiNotiCarichiTrapeziX(out l, out tnx0, out tnx6);
            double tny = default;
            double tny5 = default;
            double tny7 = default;
            double tny11 = default;
            TerminiNotiCarichiTrapeziXY(out l, out tny, out tny5, out tny7, out tny11);
            double tnz2 = default;
            double tnz4 = default;
            double tnz8 = default;
            double tnz10 = default;
            TerminiNotiCarichiTrapeziXZ(out l, out tnz2, out tnz4, out tnz8, out tnz10);
            // tmx is never assigned after its default 0, so the moment rows carry no term along
            // local x.
            double tmx = default;
            G3dVettore vkx = VersoreAsseX();
            G3dVettore vkz = VersoreAsseZ(vkx);
            G3dVettore vky = VersoreAsseY(vkx, vkz);
            // Each local term is rotated to global by multiplying it with the matching axis
            // component. At node 0, local x gets tnx0, local y gets tny and local z gets tnz2. If
            // the three axes were the global unit vectors in order, v[0] would be tnx0, v[1] tny
            // and v[2] tnz2.
            v[0] = v[0] + vkx.u * tnx0 + vky.u * tny + vkz.u * tnz2;
            v[1] = v[1] + vkx.v * tnx0 + vky.v * tny + vkz.v * tnz2;
            v[2] = v[2] + vkx.w * tnx0 + vky.w * tny + vkz.w * tnz2;
            // Moments pair crosswise: the XZ term tnz4 acts along local y and the XY term tny5
            // along local z. This matches rotation indices 4 and 5 of the local matrix.
            v[3] = v[3] + vkx.u * tmx + vky.u * tnz4 + vkz.u * tny5;
            v[4] = v[4] + vkx.v * tmx + vky.v * tnz4 + vkz.v * tny5;
            v[5] = v[5] + vkx.w * tmx + vky.w * tnz4 + vkz.w * tny5;
            // Node 1 repeats the same mapping on entries 6 to 11.
            v[6] = v[6] + vkx.u * tnx6 + vky.u * tny7 + vkz.u * tnz8;
            v[7] = v[7] + vkx.v * tnx6 + vky.v * tny7 + vkz.v * tnz8;
            v[8] = v[8] + vkx.w * tnx6 + vky.w * tny7 + vkz.w * tnz8;
            v[9] = v[9] + vkx.u * tmx + vky.u * tnz10 + vkz.u * tny11;
            v[10] = v[10] + vkx.v * tmx + vky.v * tnz10 + vkz.v * tny11;
            v[11] = v[11] + vkx.w * tmx + vky.w * tnz10 + vkz.w * tny11;
        }

        /// <summary>
        /// Returns how many errors this call added to aee, base.Controlla included, by comparing
        /// NumeroErrori before and after. Section and material constants must be finite and above
        /// zero. The three moduli must be finite but may be zero, which selects the plain formulas.
        /// Every failure is reported as Fatale, and checking continues, so one call can report
        /// several errors.
        /// </summary>
        public override int Controlla(IErrAscoltatoreEsteso aee)
        {
            int ierr0 = aee.NumeroErrori;
            base.Controlla(aee);
            if (double.IsNaN(m_E) || double.IsInfinity(m_E) || m_E <= 0d)
                aee.Errore(string.Format("Elemento Id \"{0}\", Nome \"{1}\", Tipo \"Trave\": modulo elastico negativo o nullo.", Id, Nome)
                    , Err.LivelloErrore.Fatale);
            if (double.IsNaN(m_G) || double.IsInfinity(m_G) || m_G <= 0d)
                aee.Errore(string.Format("Elemento Id \"{0}\", Nome \"{1}\", Tipo \"Trave\": modulo di taglio negativo o nullo.", Id, Nome)
                    , Err.LivelloErrore.Fatale);
            if (double.IsNaN(m_Ax) || double.IsInfinity(m_Ax) || m_Ax <= 0d)
                aee.Errore(string.Format("Elemento Id \"{0}\", Nome \"{1}\", Tipo \"Trave\": area trasversale negativa o nulla.", Id, Nome)
                    , Err.LivelloErrore.Fatale);
            if (double.IsNaN(m_Jz) || double.IsInfinity(m_Jz) || m_Jz <= 0d)
                aee.Errore(string.Format("Elemento Id \"{0}\", Nome \"{1}\", Tipo \"Trave\": momento d'inerzia asse Z negativo o nullo.", Id, Nome)
                    , Err.LivelloErrore.Fatale);
            if (double.IsNaN(m_Jy) || double.IsInfinity(m_Jy) || m_Jy <= 0d)
                aee.Errore(string.Format("Elemento Id \"{0}\", Nome \"{1}\", Tipo \"Trave\": momento d'inerzia asse Y negativo o nullo.", Id, Nome)
                    , Err.LivelloErrore.Fatale);
            if (double.IsNaN(m_Jx) || double.IsInfinity(m_Jx) || m_Jx <= 0d)
                aee.Errore(string.Format("Elemento Id \"{0}\", Nome \"{1}\", Tipo \"Trave\": momento d'inerzia polare negativo o nullo.", Id, Nome)
                    , Err.LivelloErrore.Fatale);
            if (double.IsNaN(m_kx) || double.IsInfinity(m_kx) || m_kx < 0d)
                aee.Errore(string.Format("Elemento Id \"{0}\", Nome \"{1}\", Tipo \"TraveWinkler\": modulo di reazione del terreno negativo."
                                , Id, Nome)
                    , Err.LivelloErrore.Fatale);
            if (double.IsNaN(m_ky) || double.IsInfinity(m_ky) || m_ky < 0d)
                aee.Errore(string.Format("Elemento Id \"{0}\", Nome \"{1}\", Tipo \"TraveWinkler\": modulo di reazione del terreno negativo."
                                , Id, Nome)
                    , Err.LivelloErrore.Fatale);
            if (double.IsNaN(m_kz) || double.IsInfinity(m_kz) || m_kz < 0d)
                aee.Errore(string.Format("Elemento Id \"{0}\", Nome \"{1}\", Tipo \"TraveWinkler\": modulo di reazione del terreno negativo."
                               , Id, Nome)
                    , Err.LivelloErrore.Fatale);
            return aee.NumeroErrori - ierr0;
        }

        /// <summary>
        /// Goes through the copy constructor, so each load in the three lists is cloned.
        /// </summary>
        public override Fs3Elemento Clone()
        {
            return new Fs3EleTraveWinkler(this);
        }

        /// <summary>
        /// Requires base.Equals first, then the same runtime type. It then requires exact equality
        /// of all ten scalars, and of the three load lists element by element and in order. Doubles
        /// are compared with !=, so a NaN field makes two elements unequal even against a copy.
        /// Lists holding the same loads in another order are unequal.
        /// </summary>
        public override bool Equals(object obj)
        {
            if (!base.Equals(obj))
                return false;
            if (obj == default)
                return false;
            if (!(obj is Fs3EleTraveWinkler))
                return false;
            var ele = (Fs3EleTraveWinkler)obj;
            if (m_E != ele.m_E)
                return false;
            if (m_G != ele.m_G)
                return false;
            if (m_Ax != ele.m_Ax)
                return false;
            if (m_Jz != ele.m_Jz)
                return false;
            if (m_Jy != ele.m_Jy)
                return false;
            if (m_Jx != ele.m_Jx)
                return false;
            if (m_kx != ele.m_kx)
                return false;
            if (m_ky != ele.m_ky)
                return false;
            if (m_kz != ele.m_kz)
                return false;
            if (m_teta != ele.m_teta)
                return false;
            // Counts are compared before each loop, so the index never runs past the end of the
            // other list.
            if (m_qty.Count != ele.m_qty.Count)
                return false;
            {
                int imax = m_qty.Count - 1;
                for (int i = 0; i <= imax; i++)
                {
                    if (!object.Equals(m_qty[i], ele.m_qty[i]))
                        return false;
                }
            }

            if (m_qtz.Count != ele.m_qtz.Count)
                return false;
            {
                int imax = m_qtz.Count - 1;
                for (int i = 0; i <= imax; i++)
                {
                    if (!object.Equals(m_qtz[i], ele.m_qtz[i]))
                        return false;
                }
            }

            if (m_qtx.Count != ele.m_qtx.Count)
                return false;
            {
                int imax = m_qtx.Count - 1;
                for (int i = 0; i <= imax; i++)
                {
                    if (!object.Equals(m_qtx[i], ele.m_qtx[i]))
                        return false;
                }
            }

            return true;

        }

        public static bool operator ==(Fs3EleTraveWinkler a, Fs3EleTraveWinkler b)
        {
            // A null left operand equals only a null right operand.
            if (!(a is null))
                return a.Equals(b);
            else
                return b is null;
        }

        public static bool operator !=(Fs3EleTraveWinkler a, Fs3EleTraveWinkler b)
        {
            return !(a == b);
        }

        /// <summary>
        /// Writes the versione attribute first and tipo second, the positions ConvertiDaXml
        /// requires. The ten scalars follow through XmlConvert, which uses a culture-independent
        /// format. The base content and the lists come next, in the order XY, XZ, axial that the
        /// reader expects.
        /// </summary>
        public override void ConvertiInXml(System.Xml.XmlWriter wrt, string ns_uri)
        {
            wrt.WriteStartElement("Fs3EleTraveWinkler", ns_uri);
            wrt.WriteAttributeString("versione", ns_uri, "1.0");
            wrt.WriteAttributeString("tipo", ns_uri, GetType().FullName);
            wrt.WriteAttributeString("E", ns_uri, System.Xml.XmlConvert.ToString(m_E));
            wrt.WriteAttributeString("G", ns_uri, System.Xml.XmlConvert.ToString(m_G));
            wrt.WriteAttributeString("Ax", ns_uri, System.Xml.XmlConvert.ToString(m_Ax));
            wrt.WriteAttributeString("Jz", ns_uri, System.Xml.XmlConvert.ToString(m_Jz));
            wrt.WriteAttributeString("Jy", ns_uri, System.Xml.XmlConvert.ToString(m_Jy));
            wrt.WriteAttributeString("Jx", ns_uri, System.Xml.XmlConvert.ToString(m_Jx));
            wrt.WriteAttributeString("kx", ns_uri, System.Xml.XmlConvert.ToString(m_kx));
            wrt.WriteAttributeString("ky", ns_uri, System.Xml.XmlConvert.ToString(m_ky));
            wrt.WriteAttributeString("kz", ns_uri, System.Xml.XmlConvert.ToString(m_kz));
            wrt.WriteAttributeString("teta", ns_uri, System.Xml.XmlConvert.ToString(m_teta));
            base.ConvertiInXml(wrt, ns_uri);
            MideVan.XmlConv.XmlTCollectionSalva(wrt, ns_uri, m_qty);
            MideVan.XmlConv.XmlTCollectionSalva(wrt, ns_uri, m_qtz);
            MideVan.XmlConv.XmlTCollectionSalva(wrt, ns_uri, m_qtx);
            wrt.WriteEndElement();
        }

        public override void ConvertiDaXml(System.Xml.XmlReader rdr, string ns_uri)
        {
            // Throws unless the reader is on the right element, its first attribute is versione
            // with the value 1.0, and its second attribute is tipo.
            if (rdr.NodeType != System.Xml.XmlNodeType.Element || rdr.LocalName != "Fs3EleTraveWinkler")
                throw new ErrXmlConvNomeElementoException("Fs3EleTraveWinkler", rdr.LocalName);
            if (!(rdr.MoveToFirstAttribute() && rdr.LocalName == "versione"))
                throw new ErrXmlConvAttributoMancanteException("Fs3EleTraveWinkler", "versione");
            if (rdr.Value != "1.0")
                throw new ErrXmlConvVersioneException("Fs3EleTraveWinkler", rdr.Value);
            if (!(rdr.MoveToNextAttribute() && rdr.LocalName == "tipo"))
                throw new ErrXmlConvAttributoMancanteException("Fs3EleTraveWinkler", "tipo");
            // The loop starts on the tipo attribute already reached and walks every remaining
            // attribute. Unknown names are ignored, and an attribute left out keeps the field's
            // current value.
            do
            {
                switch (rdr.LocalName ?? "")
                {
                    case "E":
                        {
                            m_E = System.Xml.XmlConvert.ToDouble(rdr.Value);
                            break;
                        }

                    case "G":
                        {
                            m_G = System.Xml.XmlConvert.ToDouble(rdr.Value);
                            break;
                        }

                    case "Ax":
                        {
                            m_Ax = System.Xml.XmlConvert.ToDouble(rdr.Value);
                            break;
                        }

                    case "Jz":
                        {
                            m_Jz = System.Xml.XmlConvert.ToDouble(rdr.Value);
                            break;
                        }

                    case "Jy":
                        {
                            m_Jy = System.Xml.XmlConvert.ToDouble(rdr.Value);
                            break;
                        }

                    case "Jx":
                        {
                            m_Jx = System.Xml.XmlConvert.ToDouble(rdr.Value);
                            break;
                        }

                    case "kx":
                        {
                            m_kx = System.Xml.XmlConvert.ToDouble(rdr.Value);
                            break;
                        }

                    case "ky":
                        {
                            m_ky = System.Xml.XmlConvert.ToDouble(rdr.Value);
                            break;
                        }

                    case "kz":
                        {
                            m_kz = System.Xml.XmlConvert.ToDouble(rdr.Value);
                            break;
                        }

                    case "teta":
                        {
                            m_teta = System.Xml.XmlConvert.ToDouble(rdr.Value);
                            break;
                        }
                }

            }
            while (rdr.MoveToNextAttribute());
            // Back on the element, its depth marks the boundary. Any Read that lands at that depth
            // or above means the element has ended, and the method returns with the remaining
            // parts unread.
            rdr.MoveToElement();
            int depth = rdr.Depth;
            rdr.Read();
            // An element with no child nodes returns here, leaving the three load lists as they
            // were.
            if (rdr.Depth <= depth)
                return;
            // Skips whitespace and other non-element nodes up to the next child element.
            while (rdr.NodeType != System.Xml.XmlNodeType.Element)
            {
                rdr.Read();
                if (rdr.Depth <= depth)
                    return;
            }

            base.ConvertiDaXml(rdr, ns_uri);
            while (rdr.NodeType != System.Xml.XmlNodeType.Element)
            {
                rdr.Read();
                if (rdr.Depth <= depth)
                    return;
            }

            // Each list is cleared just before it is read, so reading replaces the loads instead
            // of appending.
            m_qty.Clear();
            MideVan.XmlConv.XmlTCollectionLeggi(rdr, ns_uri, m_qty);
            while (rdr.NodeType != System.Xml.XmlNodeType.Element)
            {
                rdr.Read();
                if (rdr.Depth <= depth)
                    return;
            }

            m_qtz.Clear();
            MideVan.XmlConv.XmlTCollectionLeggi(rdr, ns_uri, m_qtz);
            while (rdr.NodeType != System.Xml.XmlNodeType.Element)
            {
                rdr.Read();
                if (rdr.Depth <= depth)
                    return;
            }

            m_qtx.Clear();
            MideVan.XmlConv.XmlTCollectionLeggi(rdr, ns_uri, m_qtx);
            // XmlEsciDaElemento receives the saved depth so the reader is moved out of this
            // element.
            MideVan.XmlConv.XmlEsciDaElemento(rdr, depth);
        }

        /// <summary>
        /// Uses new to hide the base static member. With the prefix "fs" it returns
        /// "fs:Fs3EleTraveWinkler"; with null or empty it returns the plain name that ConvertiInXml
        /// writes.
        /// </summary>
        new public static string NomeElementoXml(string ns_prefix)
        {
            if (string.IsNullOrEmpty(ns_prefix))
                return "Fs3EleTraveWinkler";
            else
                return ns_prefix + ":Fs3EleTraveWinkler";
        }

    }
}
