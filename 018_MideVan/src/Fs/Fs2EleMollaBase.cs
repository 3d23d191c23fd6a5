/*
 * Base for one-node springs in planar structures. It holds three stiffnesses (X and Y translation,
 * Z rotation) and three imposed displacements on the same degrees of freedom. CalcolaRigidezza
 * turns them into a diagonal 3x3 stiffness, and CalcolaForzeNodali into a nodal force vector.
 * Caricato reports whether any imposed displacement is nonzero. The constructor sets only the
 * stiffnesses, so the imposed displacements start at zero and are set by derived classes, by
 * copying or by XML. XML writes the six values as attributes, with the base element nested inside.
 */
using System;
using System.Xml;

namespace MideVan
{
    /// <summary>
    /// Base delle molle di nodo delle strutture piane: rigidezze a traslazione in X e Y e a
    /// rotazione attorno a Z, con i relativi spostamenti impressi.
    /// </summary>
    [Serializable]
    public abstract class Fs2EleMollaBase : Fs2Elemento
    {
        // Rigidezze e spostamenti impressi
        protected double m_ktx;
        protected double m_kty;
        protected double m_krz;
        /// <summary>
        /// Imposed displacements; the constructor leaves them at 0, so a new spring is unloaded.
        /// </summary>
        protected double m_dtx;
        protected double m_dty;
        protected double m_drz;

        /// <summary>
        /// Passes 1 node to the base; the spring acts only on this[0].
        /// </summary>
        protected Fs2EleMollaBase(double ktx, double kty, double krz, string n, Fs2Nodo nod)
            : base(1, n)
        {
            m_ktx = ktx;
            m_kty = kty;
            m_krz = krz;
            this[0] = nod;
        }

        protected Fs2EleMollaBase(Fs2EleMollaBase m)
            : base(m)
        {
            m_ktx = m.m_ktx;
            m_kty = m.m_kty;
            m_krz = m.m_krz;
            m_dtx = m.m_dtx;
            m_dty = m.m_dty;
            m_drz = m.m_drz;
        }

        /// <summary>
        /// Caricata se ha almeno uno spostamento impresso.
        /// </summary>
        protected internal override bool Caricato
        {
            // Exact comparison with 0.0, so even a tiny imposed displacement marks the spring as
            // loaded.
            get { return m_dtx != 0.0 || m_dty != 0.0 || m_drz != 0.0; }
        }

        /// <summary>
        /// Rigidezza diagonale sui gradi di libertà del nodo.
        /// </summary>
        protected internal override void CalcolaRigidezza(MatMatrice m)
        {
            // Clears the 3x3 block so the off-diagonal terms are zero, which keeps the three
            // directions uncoupled.
            for (int i = 0; i < 3; i++)
            {
                for (int j = 0; j < 3; j++)
                    m[i, j] = 0.0;
            }
            m[0, 0] = m_ktx;
            m[1, 1] = m_kty;
            m[2, 2] = m_krz;
        }

        /// <summary>
        /// Forze nodali equivalenti agli spostamenti impressi: la molla reagisce con
        /// k·(s - d), per cui lo spostamento impresso d equivale alla forza k·d sul nodo.
        /// </summary>
        protected internal override void CalcolaForzeNodali(MatVettore v)
        {
            // Example: kty = 2000 and dty = 0.01 give v[1] = 20. A zero stiffness makes its
            // imposed displacement produce no force. Only entries 0 to 2 are written.
            v[0] = m_ktx * m_dtx;
            v[1] = m_kty * m_dty;
            v[2] = m_krz * m_drz;
        }

        public override bool Equals(object obj)
        {
            if (!base.Equals(obj))
                return false;
            Fs2EleMollaBase m = obj as Fs2EleMollaBase;
            if ((object)m == null)
                return false;
            // Exact match on all six values after the base check. The hash uses only the base
            // part, which equal springs share.
            return m_ktx == m.m_ktx &&
                m_kty == m.m_kty &&
                m_krz == m.m_krz &&
                m_dtx == m.m_dtx &&
                m_dty == m.m_dty &&
                m_drz == m.m_drz;
        }

        public override int GetHashCode()
        {
            return base.GetHashCode();
        }

        public override void ConvertiInXml(XmlWriter wrt, string ns_uri)
        {
            wrt.WriteStartElement("Fs2EleMollaBase", ns_uri);
            wrt.WriteAttributeString("versione", ns_uri, "1.0");
            wrt.WriteAttributeString("ktx", ns_uri, XmlConvert.ToString(m_ktx));
            wrt.WriteAttributeString("kty", ns_uri, XmlConvert.ToString(m_kty));
            wrt.WriteAttributeString("krz", ns_uri, XmlConvert.ToString(m_krz));
            wrt.WriteAttributeString("dtx", ns_uri, XmlConvert.ToString(m_dtx));
            wrt.WriteAttributeString("dty", ns_uri, XmlConvert.ToString(m_dty));
            wrt.WriteAttributeString("drz", ns_uri, XmlConvert.ToString(m_drz));
            // The base part goes inside this element after the six attributes, where ConvertiDaXml
            // looks for it as the first child.
            base.ConvertiInXml(wrt, ns_uri);
            wrt.WriteEndElement();
        }

        public override void ConvertiDaXml(XmlReader rdr, string ns_uri)
        {
            if (rdr.NodeType != XmlNodeType.Element || rdr.LocalName != "Fs2EleMollaBase")
                throw new ErrXmlConvNomeElementoException("Fs2EleMollaBase", rdr.LocalName);
            if (!rdr.MoveToFirstAttribute() || rdr.LocalName != "versione")
                throw new ErrXmlConvAttributoMancanteException("Fs2EleMollaBase", "versione");
            if (rdr.Value != "1.0")
                throw new ErrXmlConvVersioneException("Fs2EleMollaBase", rdr.Value);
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
                    case "krz":
                        m_krz = XmlConvert.ToDouble(rdr.Value);
                        break;
                    case "dtx":
                        m_dtx = XmlConvert.ToDouble(rdr.Value);
                        break;
                    case "dty":
                        m_dty = XmlConvert.ToDouble(rdr.Value);
                        break;
                    case "drz":
                        m_drz = XmlConvert.ToDouble(rdr.Value);
                        break;
                }
            }
            rdr.MoveToElement();
            // The saved depth shows whether Read has entered a child or left an empty or closed
            // element.
            int depth = rdr.Depth;
            rdr.Read();
            if (rdr.Depth <= depth)
                return;
            // Non-element nodes such as whitespace or comments are read past. If the element ends
            // before a child appears, the base part is not read.
            while (rdr.NodeType != XmlNodeType.Element)
            {
                rdr.Read();
                if (rdr.Depth <= depth)
                    return;
            }
            // XmlEsciDaElemento receives the depth saved before the base reader moved inside the
            // element.
            base.ConvertiDaXml(rdr, ns_uri);
            XmlConv.XmlEsciDaElemento(rdr, depth);
        }
    }
}
