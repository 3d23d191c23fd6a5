/*
 * Base for two-node planar bars that carry only axial force. It stores the elastic modulus and the
 * area. The length and the angle are derived from the two node coordinates, and that one angle
 * drives both the 6x6 global stiffness matrix and the rotation of node displacements into the
 * local frame. Derived classes supply the displacement and the axial force along the bar. In XML
 * this class wraps the base element inside its own. Reading checks the name and version, reads E
 * and A, and hands the first child element to the base reader.
 */
using System;
using System.Xml;

namespace MideVan
{
    /// <summary>
    /// Base delle aste piane a due nodi che lavorano solo a sforzo normale: modulo elastico,
    /// area, geometria e rigidezza assiale nel riferimento globale.
    /// </summary>
    [Serializable]
    public abstract class Fs2EleAstaBase : Fs2Elemento
    {
        protected double m_E;   // modulo elastico
        protected double m_A;   // area della sezione

        /// <summary>
        /// Passes 2 nodes to the base before assigning them. this[0] is the start node and this[1]
        /// the end node, so the local x axis runs from n0 to n1.
        /// </summary>
        protected Fs2EleAstaBase(double model, double area, string n, Fs2Nodo n0, Fs2Nodo n1)
            : base(2, n)
        {
            m_E = model;
            m_A = area;
            this[0] = n0;
            this[1] = n1;
        }

        /// <summary>
        /// Copies only E and A here; the nodes and name are left to the base copy constructor.
        /// </summary>
        protected Fs2EleAstaBase(Fs2EleAstaBase t)
            : base(t)
        {
            m_E = t.m_E;
            m_A = t.m_A;
        }

        /// <summary>
        /// Spostamento (assiale, trasversale) nel riferimento locale all'ascissa x.
        /// </summary>
        public abstract G2dVettore Spostamento(double x);

        /// <summary>
        /// Sforzo normale all'ascissa x.
        /// </summary>
        public abstract double Sollecitazione(double x);

        /// <summary>
        /// Lunghezza dell'asta; zero se manca un nodo.
        /// </summary>
        public double Lunghezza()
        {
            // A missing node gives length 0, which makes CalcolaRigidezza leave a zero matrix.
            // Example: nodes at (0,0) and (3,4) give dx = 3, dy = 4, length 5.
            if (NumeroNodi != 2 || this[0] == null || this[1] == null)
                return 0.0;
            double dx = this[1].Coordinate.x - this[0].Coordinate.x;
            double dy = this[1].Coordinate.y - this[0].Coordinate.y;
            return Math.Sqrt(dx * dx + dy * dy);
        }

        /// <summary>
        /// Angolo dell'asse dell'asta (dal nodo 0 al nodo 1) rispetto all'asse X globale.
        /// </summary>
        public double AngoloXGlobale()
        {
            if (NumeroNodi != 2 || this[0] == null || this[1] == null)
                return 0.0;
            double dx = this[1].Coordinate.x - this[0].Coordinate.x;
            double dy = this[1].Coordinate.y - this[0].Coordinate.y;
            // Coincident nodes give angle 0, so the local axis then defaults to global X.
            // Otherwise Atan2 gives a value in (-π, π]; for example, nodes (0,0) to (0,2) give
            // π/2.
            if (dx == 0.0 && dy == 0.0)
                return 0.0;
            return Math.Atan2(dy, dx);
        }

        /// <summary>
        /// Spostamenti dei nodi nel riferimento locale dell'asta; le rotazioni sono le stesse
        /// nei due riferimenti.
        /// </summary>
        protected void SpostamentiLocali(ref double sx0, ref double sy0, ref double rz0,
            ref double sx1, ref double sy1, ref double rz1)
        {
            // Projects onto the bar direction (cos, sin) for local x and onto its normal (-sin,
            // cos) for local y. Example: angle π/2 and global displacement (1, 0) give local (0,
            // -1). Both nodes are used without a null check.
            double a = AngoloXGlobale();
            double cs = Math.Cos(a);
            double sn = Math.Sin(a);
            sx0 = this[0].SpostamentoX * cs + this[0].SpostamentoY * sn;
            sy0 = -this[0].SpostamentoX * sn + this[0].SpostamentoY * cs;
            rz0 = this[0].RotazioneZ;
            sx1 = this[1].SpostamentoX * cs + this[1].SpostamentoY * sn;
            sy1 = -this[1].SpostamentoX * sn + this[1].SpostamentoY * cs;
            rz1 = this[1].RotazioneZ;
        }

        /// <summary>
        /// Rigidezza assiale E·A/L nel riferimento globale, sui gradi di libertà (X, Y, Z) dei
        /// due nodi; le rotazioni non hanno rigidezza.
        /// </summary>
        protected internal override void CalcolaRigidezza(MatMatrice m)
        {
            // Zeroes the full 6x6 block first, so a zero-length bar returns a zero matrix rather
            // than leftover values.
            for (int i = 0; i < 6; i++)
            {
                for (int j = 0; j < 6; j++)
                    m[i, j] = 0.0;
            }
            double l = Lunghezza();
            if (l <= 0.0)
                return;
            // The matrix is k·t·tᵀ with t = (-cos, -sin, 0, cos, sin, 0), so rows and columns 2
            // and 5 (rotations) stay zero. Example: a horizontal bar with E·A = 1000 and L = 2
            // gives k = 500, m[0,0] = m[3,3] = 500 and m[0,3] = -500.
            double k = m_E * m_A / l;
            double a = AngoloXGlobale();
            double cs = Math.Cos(a);
            double sn = Math.Sin(a);
            double[] t = new double[] { -cs, -sn, 0.0, cs, sn, 0.0 };
            for (int i = 0; i < 6; i++)
            {
                for (int j = 0; j < 6; j++)
                    m[i, j] = k * t[i] * t[j];
            }
        }

        public override bool Equals(object obj)
        {
            // Requires base equality, then exact E and A. GetHashCode uses only the base hash,
            // which stays consistent because equal objects already agree in the base.
            if (!base.Equals(obj))
                return false;
            Fs2EleAstaBase t = obj as Fs2EleAstaBase;
            if ((object)t == null)
                return false;
            return m_E == t.m_E && m_A == t.m_A;
        }

        public override int GetHashCode()
        {
            return base.GetHashCode();
        }

        public override void ConvertiInXml(XmlWriter wrt, string ns_uri)
        {
            wrt.WriteStartElement("Fs2EleAstaBase", ns_uri);
            wrt.WriteAttributeString("versione", ns_uri, "1.0");
            wrt.WriteAttributeString("E", ns_uri, XmlConvert.ToString(m_E));
            wrt.WriteAttributeString("A", ns_uri, XmlConvert.ToString(m_A));
            // The base part is written as a child element after the E and A attributes, so the
            // reader must find it nested inside.
            base.ConvertiInXml(wrt, ns_uri);
            wrt.WriteEndElement();
        }

        public override void ConvertiDaXml(XmlReader rdr, string ns_uri)
        {
            if (rdr.NodeType != XmlNodeType.Element || rdr.LocalName != "Fs2EleAstaBase")
                throw new ErrXmlConvNomeElementoException("Fs2EleAstaBase", rdr.LocalName);
            if (!rdr.MoveToFirstAttribute() || rdr.LocalName != "versione")
                throw new ErrXmlConvAttributoMancanteException("Fs2EleAstaBase", "versione");
            if (rdr.Value != "1.0")
                throw new ErrXmlConvVersioneException("Fs2EleAstaBase", rdr.Value);
            while (rdr.MoveToNextAttribute())
            {
                switch (rdr.LocalName)
                {
                    case "E":
                        m_E = XmlConvert.ToDouble(rdr.Value);
                        break;
                    case "A":
                        m_A = XmlConvert.ToDouble(rdr.Value);
                        break;
                }
            }
            rdr.MoveToElement();
            // The depth of this element shows whether a Read entered a child or already left the
            // element, which happens for an empty element or an end tag.
            int depth = rdr.Depth;
            rdr.Read();
            if (rdr.Depth <= depth)
                return;
            // Skips text, whitespace and comments until the first child element. If the element
            // closes first, the base part is not read and the method returns.
            while (rdr.NodeType != XmlNodeType.Element)
            {
                rdr.Read();
                if (rdr.Depth <= depth)
                    return;
            }
            base.ConvertiDaXml(rdr, ns_uri);
            // Once the base part is read, XmlEsciDaElemento is called with this element's saved
            // depth.
            XmlConv.XmlEsciDaElemento(rdr, depth);
        }
    }
}
