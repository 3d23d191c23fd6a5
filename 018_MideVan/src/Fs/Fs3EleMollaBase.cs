/*
 * Base for one-node springs in space structures. It holds six stiffnesses (translation and
 * rotation about X, Y and Z) and six imposed displacements on the same degrees of freedom.
 * CalcolaRigidezza produces a diagonal 6x6 stiffness, and CalcolaForzeNodali produces the forces
 * k·d. Caricato is true only when some imposed displacement is nonzero. The constructor sets only
 * the stiffnesses, leaving the displacements at zero until they are copied, read from XML or set
 * by a derived class. In XML the twelve values are attributes and the base element is nested as a
 * child. Reading checks name and version before handing that child to the base.
 */
using System;
using System.Xml;

namespace MideVan
{
    /// <summary>
    /// Base delle molle di nodo delle strutture spaziali: rigidezze a traslazione e a rotazione
    /// secondo X, Y e Z, con i relativi spostamenti impressi.
    /// </summary>
    [Serializable]
    public abstract class Fs3EleMollaBase : Fs3Elemento
    {
        // Rigidezze e spostamenti impressi
        protected double m_ktx;
        protected double m_kty;
        protected double m_ktz;
        protected double m_krx;
        protected double m_kry;
        protected double m_krz;
        /// <summary>
        /// Imposed displacements, in the same index order as the stiffnesses: translations X, Y, Z,
        /// then rotations X, Y, Z.
        /// </summary>
        protected double m_dtx;
        protected double m_dty;
        protected double m_dtz;
        protected double m_drx;
        protected double m_dry;
        protected double m_drz;

        /// <summary>
        /// Passes 1 node to the base; all six springs act on this[0].
        /// </summary>
        protected Fs3EleMollaBase(double ktx, double kty, double ktz, double krx, double kry, double krz, string n, Fs3Nodo nod)
            : base(1, n)
        {
            m_ktx = ktx;
            m_kty = kty;
            m_ktz = ktz;
            m_krx = krx;
            m_kry = kry;
            m_krz = krz;
            this[0] = nod;
        }

        protected Fs3EleMollaBase(Fs3EleMollaBase m)
            : base(m)
        {
            m_ktx = m.m_ktx;
            m_kty = m.m_kty;
            m_ktz = m.m_ktz;
            m_krx = m.m_krx;
            m_kry = m.m_kry;
            m_krz = m.m_krz;
            m_dtx = m.m_dtx;
            m_dty = m.m_dty;
            m_dtz = m.m_dtz;
            m_drx = m.m_drx;
            m_dry = m.m_dry;
            m_drz = m.m_drz;
        }

        /// <summary>
        /// Caricata se ha almeno uno spostamento impresso.
        /// </summary>
        protected internal override bool Caricato
        {
            // Exact comparison with 0.0 on all six displacements, so any nonzero value, however
            // small, marks the spring as loaded.
            get { return m_dtx != 0.0 || m_dty != 0.0 || m_dtz != 0.0 || m_drx != 0.0 || m_dry != 0.0 || m_drz != 0.0; }
        }

        /// <summary>
        /// Rigidezza diagonale sui gradi di libertà del nodo.
        /// </summary>
        protected internal override void CalcolaRigidezza(MatMatrice m)
        {
            // Clears the full 6x6 block so every off-diagonal term is zero and the six degrees of
            // freedom stay uncoupled.
            for (int i = 0; i < 6; i++)
            {
                for (int j = 0; j < 6; j++)
                    m[i, j] = 0.0;
            }
            // Indices 0 to 2 are translations X, Y, Z and 3 to 5 are rotations X, Y, Z. The same
            // order is used in CalcolaForzeNodali.
            m[0, 0] = m_ktx;
            m[1, 1] = m_kty;
            m[2, 2] = m_ktz;
            m[3, 3] = m_krx;
            m[4, 4] = m_kry;
            m[5, 5] = m_krz;
        }

        /// <summary>
        /// Forze nodali equivalenti agli spostamenti impressi: la molla reagisce con
        /// k·(s - d), per cui lo spostamento impresso d equivale alla forza k·d sul nodo.
        /// </summary>
        protected internal override void CalcolaForzeNodali(MatVettore v)
        {
            // Each force is stiffness times imposed displacement. Example: krx = 500 and drx =
            // 0.002 give v[3] = 1. A zero stiffness makes its imposed displacement produce no
            // force.
            v[0] = m_ktx * m_dtx;
            v[1] = m_kty * m_dty;
            v[2] = m_ktz * m_dtz;
            v[3] = m_krx * m_drx;
            v[4] = m_kry * m_dry;
            v[5] = m_krz * m_drz;
        }

        public override bool Equals(object obj)
        {
            if (!base.Equals(obj))
                return false;
            Fs3EleMollaBase m = obj as Fs3EleMollaBase;
            if (m == null)
                return false;
            // Exact match on all twelve values after the base check. GetHashCode uses only the
            // base hash, which equal springs share.
            return m_ktx == m.m_ktx &&
                m_kty == m.m_kty &&
                m_ktz == m.m_ktz &&
                m_krx == m.m_krx &&
                m_kry == m.m_kry &&
                m_krz == m.m_krz &&
                m_dtx == m.m_dtx &&
                m_dty == m.m_dty &&
                m_dtz == m.m_dtz &&
                m_drx == m.m_drx &&
                m_dry == m.m_dry &&
                m_drz == m.m_drz;
        }

        public override int GetHashCode()
        {
            return base.GetHashCode();
        }

        public override void ConvertiInXml(XmlWriter wrt, string ns_uri)
        {
            wrt.WriteStartElement("Fs3EleMollaBase", ns_uri);
            wrt.WriteAttributeString("versione", ns_uri, "1.0");
            wrt.WriteAttributeString("ktx", ns_uri, XmlConvert.ToString(m_ktx));
            wrt.WriteAttributeString("kty", ns_uri, XmlConvert.ToString(m_kty));
            wrt.WriteAttributeString("ktz", ns_uri, XmlConvert.ToString(m_ktz));
            wrt.WriteAttributeString("krx", ns_uri, XmlConvert.ToString(m_krx));
            wrt.WriteAttributeString("kry", ns_uri, XmlConvert.ToString(m_kry));
            wrt.WriteAttributeString("krz", ns_uri, XmlConvert.ToString(m_krz));
            wrt.WriteAttributeString("dtx", ns_uri, XmlConvert.ToString(m_dtx));
            wrt.WriteAttributeString("dty", ns_uri, XmlConvert.ToString(m_dty));
            wrt.WriteAttributeString("dtz", ns_uri, XmlConvert.ToString(m_dtz));
            wrt.WriteAttributeString("drx", ns_uri, XmlConvert.ToString(m_drx));
            wrt.WriteAttributeString("dry", ns_uri, XmlConvert.ToString(m_dry));
            wrt.WriteAttributeString("drz", ns_uri, XmlConvert.ToString(m_drz));
            // The base part is written as a child after the twelve attributes, where ConvertiDaXml
            // expects it as the first child element.
            base.ConvertiInXml(wrt, ns_uri);
            wrt.WriteEndElement();
        }

        public override void ConvertiDaXml(XmlReader rdr, string ns_uri)
        {
            if (rdr.NodeType != XmlNodeType.Element || rdr.LocalName != "Fs3EleMollaBase")
                throw new ErrXmlConvNomeElementoException("Fs3EleMollaBase", rdr.LocalName);
            if (!rdr.MoveToFirstAttribute() || rdr.LocalName != "versione")
                throw new ErrXmlConvAttributoMancanteException("Fs3EleMollaBase", "versione");
            if (rdr.Value != "1.0")
                throw new ErrXmlConvVersioneException("Fs3EleMollaBase", rdr.Value);
            // Attributes are matched by local name in any order after versione. Unknown names are
            // ignored, and missing ones keep their current value.
            while (rdr.MoveToNextAttribute())
            {
                switch (rdr.LocalName)
                {
                    case "ktx":
                        m_ktx = XmlConvert.ToDouble(rdr.Value);
                        break;
                    case "kty":
                        m_kty = XmlConvert.ToDouble(rdr.Value);
                        break;
                    case "ktz":
                        m_ktz = XmlConvert.ToDouble(rdr.Value);
                        break;
                    case "krx":
                        m_krx = XmlConvert.ToDouble(rdr.Value);
                        break;
                    case "kry":
                        m_kry = XmlConvert.ToDouble(rdr.Value);
                        break;
                    case "krz":
                        m_krz = XmlConvert.ToDouble(rdr.Value);
                        break;
                    case "dtx":
                        m_dtx = XmlConvert.ToDouble(rdr.Value);
                        break;
                    case "dty":
                        m_dty = XmlConvert.ToDouble(rdr.Value);
                        break;
                    case "dtz":
                        m_dtz = XmlConvert.ToDouble(rdr.Value);
                        break;
                    case "drx":
                        m_drx = XmlConvert.ToDouble(rdr.Value);
                        break;
                    case "dry":
                        m_dry = XmlConvert.ToDouble(rdr.Value);
                        break;
                    case "drz":
                        m_drz = XmlConvert.ToDouble(rdr.Value);
                        break;
                }
            }
            rdr.MoveToElement();
            // The element's depth is saved so that later Reads can tell a child node from the end
            // of this element.
            int depth = rdr.Depth;
            rdr.Read();
            if (rdr.Depth <= depth)
                return;
            // Reads past whitespace, text and comments to the first child element. If the element
            // closes first, the method returns without reading the base part.
            while (rdr.NodeType != XmlNodeType.Element)
            {
                rdr.Read();
                if (rdr.Depth <= depth)
                    return;
            }
            // The base reader starts on the first child. XmlEsciDaElemento is then called with
            // this element's saved depth.
            base.ConvertiDaXml(rdr, ns_uri);
            XmlConv.XmlEsciDaElemento(rdr, depth);
        }
    }
}
