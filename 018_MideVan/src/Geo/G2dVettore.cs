/*
 * Represents a plane vector (u, v) as a mutable struct. Commands such as Versore, Ruota, Somma and
 * MoltScal change the vector in place. Ruotato, Invertito and the operators return new values and
 * leave the operand as it was. Because it is a struct, a command called on a copy does not touch
 * the original. Equality compares components exactly. XML conversion reads and writes one element
 * carrying a versione attribute and the u and v attributes.
 */
using System;
using System.Xml;

namespace MideVan
{
    /// <summary>
    /// Struttura vettore in uno spazio a 2 dimensioni.
    /// </summary>
    [Serializable]
    public struct G2dVettore : ICloneable, IEquatable<G2dVettore>, IXmlConvertibile
    {
        private double m_u;
        private double m_v;

        /// <summary>
        /// Vettore nullo.
        /// </summary>
        public static G2dVettore Zero
        {
            get { return new G2dVettore(0, 0); }
        }

        /// <summary>
        /// Versore dell'asse x.
        /// </summary>
        public static G2dVettore VersoreIx
        {
            get { return new G2dVettore(1, 0); }
        }

        /// <summary>
        /// Versore dell'asse y.
        /// </summary>
        public static G2dVettore VersoreJy
        {
            get { return new G2dVettore(0, 1); }
        }

        public G2dVettore(double ui, double vj)
        {
            m_u = ui;
            m_v = vj;
        }

        /// <summary>
        /// Vettore da coda a punta.
        /// </summary>
        public G2dVettore(G2dPunto coda, G2dPunto punta)
            : this(punta.x - coda.x, punta.y - coda.y)
        {
        }

        /// <summary>
        /// Vettore di componenti ui, vj riportato al modulo modu.
        /// </summary>
        public G2dVettore(double ui, double vj, double modu)
        {
            // Scales the input to the requested length while keeping its direction. For example,
            // (3, 4, 10) gives m = 5 and the vector (6, 8). A negative modu reverses the
            // direction. An input of zero length yields the zero vector whatever modu is.
            double m = Math.Sqrt(ui * ui + vj * vj);
            if (m > double.Epsilon)
            {
                m_u = ui * modu / m;
                m_v = vj * modu / m;
            }
            else
            {
                m_u = 0;
                m_v = 0;
            }
        }

        public double u
        {
            get { return m_u; }
            set { m_u = value; }
        }

        public double v
        {
            get { return m_v; }
            set { m_v = value; }
        }

        // Impostare il modulo porta il vettore a quella lunghezza nella stessa direzione; il
        // vettore nullo resta nullo.
        public double Modulo
        {
            get { return Math.Sqrt(Modulo2); }
            set
            {
                // Normalises first and then multiplies. For example, setting 10 on (3, 4) gives
                // (0.6, 0.8) and then (6, 8). A negative value points the vector the opposite way.
                Versore();
                m_u *= value;
                m_v *= value;
            }
        }

        public double Modulo2
        {
            // The squared length avoids the square root. Modulo is derived from it.
            get { return m_u * m_u + m_v * m_v; }
        }

        // // COMANDI

        // porta il vettore a modulo unitario, il vettore nullo resta nullo
        public void Versore()
        {
            // The guard avoids dividing by zero. A vector whose length is not above double.Epsilon
            // is left unchanged.
            double m = Modulo;
            if (m > double.Epsilon)
            {
                m_u /= m;
                m_v /= m;
            }
        }

        public double ProdScal(G2dVettore vet)
        {
            return m_u * vet.u + m_v * vet.v;
        }

        // componente z del prodotto vettoriale this x vet
        public double ProdVett(G2dVettore vet)
        {
            // Positive when vet lies counterclockwise of this vector and negative when clockwise.
            // For example, (1, 0) with (0, 1) gives 1.
            return m_u * vet.v - m_v * vet.u;
        }

        public void MoltScal(double r)
        {
            m_u *= r;
            m_v *= r;
        }

        public void Somma(double ui, double vj)
        {
            m_u += ui;
            m_v += vj;
        }

        public void Somma(G2dVettore vet)
        {
            m_u += vet.u;
            m_v += vet.v;
        }

        public void Sottrai(G2dVettore vet)
        {
            m_u -= vet.u;
            m_v -= vet.v;
        }

        // ruota il vettore dell'angolo teta (radianti, senso antiorario)
        public void Ruota(double teta)
        {
            double c = Math.Cos(teta);
            double s = Math.Sin(teta);
            // The new u goes into pu first, because the line computing v still needs the old m_u.
            // Rotating (1, 0) by pi/2 gives roughly (6e-17, 1), not exactly (0, 1), because
            // Math.Cos does not return exactly zero there.
            double pu = m_u * c - m_v * s;
            m_v = m_u * s + m_v * c;
            m_u = pu;
        }

        public G2dVettore Ruotato(double teta)
        {
            // Copying the struct lets the in-place Ruota act on r only, so this vector keeps its
            // value.
            G2dVettore r = this;
            r.Ruota(teta);
            return r;
        }

        // rotazioni esatte di 90 e 270 gradi in senso antiorario
        public void Ruota90a()
        {
            // The exact quarter turn maps (u, v) to (-v, u) with no trigonometry. For example, (1,
            // 0) becomes (0, 1).
            double pu = -m_v;
            m_v = m_u;
            m_u = pu;
        }

        public void Ruota270a()
        {
            // Maps (u, v) to (v, -u). For example, (1, 0) becomes (0, -1).
            double pu = m_v;
            m_v = -m_u;
            m_u = pu;
        }

        public G2dVettore Ruotato90a()
        {
            return new G2dVettore(-m_v, m_u);
        }

        public G2dVettore Ruotato270a()
        {
            return new G2dVettore(m_v, -m_u);
        }

        public void Inverti()
        {
            m_u = -m_u;
            m_v = -m_v;
        }

        public G2dVettore Invertito()
        {
            return new G2dVettore(-m_u, -m_v);
        }

        /// <summary>
        /// Angolo in senso antiorario dall'asse x al vettore, in [0, 2pi).
        /// </summary>
        public double Angolo()
        {
            // Measures the angle from the x unit vector (1, 0) to this vector using the shared
            // G2d.Angolo.
            return G2d.Angolo(1, 0, m_u, m_v);
        }

        /// <summary>
        /// Angolo in senso antiorario dal vettore al vettore vr, in [0, 2pi): per esempio
        /// (1, -1).Angolo(VersoreIx) vale pi/4. Così lo leggono i profili del cuneo di spinta
        /// (031 GeoMuroSpintaCuneo: mensole, inclinazione del muro e della base delle strisce).
        /// </summary>
        public double Angolo(G2dVettore vr)
        {
            return G2d.Angolo(m_u, m_v, vr.u, vr.v);
        }

        public bool Nullo()
        {
            // Exact test: any nonzero component, however small, makes the vector non-null.
            return m_u == 0 && m_v == 0;
        }

        public bool Nullo(double toll)
        {
            // The tolerance applies to each component separately, not to the length. For example,
            // (toll, toll) is null here even though its length is toll·√2.
            return Math.Abs(m_u) <= toll && Math.Abs(m_v) <= toll;
        }

        // // OPERATORI
        public static G2dVettore operator +(G2dVettore a, G2dVettore b)
        {
            return new G2dVettore(a.u + b.u, a.v + b.v);
        }

        public static G2dVettore operator -(G2dVettore a, G2dVettore b)
        {
            return new G2dVettore(a.u - b.u, a.v - b.v);
        }

        public static G2dVettore operator -(G2dVettore a)
        {
            return new G2dVettore(-a.u, -a.v);
        }

        // prodotto scalare
        public static double operator *(G2dVettore a, G2dVettore b)
        {
            // The vector-by-vector product is the dot product, the same value as ProdScal.
            return a.u * b.u + a.v * b.v;
        }

        public static G2dVettore operator *(double r, G2dVettore a)
        {
            return new G2dVettore(r * a.u, r * a.v);
        }

        public static G2dVettore operator *(G2dVettore a, double r)
        {
            return new G2dVettore(r * a.u, r * a.v);
        }

        public static G2dVettore operator /(G2dVettore a, double r)
        {
            return new G2dVettore(a.u / r, a.v / r);
        }

        object ICloneable.Clone()
        {
            return Clone();
        }

        public G2dVettore Clone()
        {
            // A plain copy of the two components, equal to assigning the struct.
            return new G2dVettore(m_u, m_v);
        }

        public override bool Equals(object obj)
        {
            if (!(obj is G2dVettore))
                return false;
            return Equals((G2dVettore)obj);
        }

        public bool Equals(G2dVettore vet)
        {
            // Exact comparison with no tolerance. A NaN component makes a vector unequal even to
            // itself, since NaN == NaN is false.
            return m_u == vet.m_u && m_v == vet.m_v;
        }

        public override int GetHashCode()
        {
            // The shift makes the hash depend on component order. Without it, (a, b) and (b, a)
            // would always collide, because XOR is symmetric.
            return m_u.GetHashCode() ^ (m_v.GetHashCode() << 1);
        }

        public static bool operator ==(G2dVettore a, G2dVettore b)
        {
            return a.Equals(b);
        }

        public static bool operator !=(G2dVettore a, G2dVettore b)
        {
            return !a.Equals(b);
        }

        #region IXmlConvertibile

        public void ConvertiInXml(XmlWriter wrt, string ns_uri)
        {
            // XmlConvert writes the doubles without regard to the current culture, so
            // ConvertiDaXml reads back the same text on any machine.
            wrt.WriteStartElement("G2dVettore", ns_uri);
            wrt.WriteAttributeString("versione", ns_uri, "1.0");
            wrt.WriteAttributeString("u", ns_uri, XmlConvert.ToString(m_u));
            wrt.WriteAttributeString("v", ns_uri, XmlConvert.ToString(m_v));
            wrt.WriteEndElement();
        }

        public void ConvertiDaXml(XmlReader rdr, string ns_uri)
        {
            // The reader must sit on the G2dVettore start element. versione must be its first
            // attribute, with value 1.0; otherwise one of the three exceptions is thrown.
            if (!(rdr.NodeType == XmlNodeType.Element && rdr.LocalName == "G2dVettore"))
                throw new ErrXmlConvNomeElementoException("G2dVettore", rdr.LocalName);
            if (!(rdr.MoveToFirstAttribute() && rdr.LocalName == "versione"))
                throw new ErrXmlConvAttributoMancanteException("G2dVettore", "versione");
            if (rdr.Value != "1.0")
                throw new ErrXmlConvVersioneException("G2dVettore", rdr.Value);
            // The loop starts on the versione attribute, which the switch ignores along with any
            // unknown name. If u or v is missing, that component keeps its previous value.
            do
            {
                switch (rdr.LocalName)
                {
                    case "u":
                        m_u = XmlConvert.ToDouble(rdr.Value);
                        break;
                    case "v":
                        m_v = XmlConvert.ToDouble(rdr.Value);
                        break;
                }
            } while (rdr.MoveToNextAttribute());
            // Moves the reader on past this element, so the caller continues from the following
            // node.
            rdr.Skip();
        }

        public static string NomeElementoXml(string ns_prefix)
        {
            // A null or empty prefix gives the bare name. Otherwise the result is
            // prefix:G2dVettore.
            if (string.IsNullOrEmpty(ns_prefix))
                return "G2dVettore";
            return ns_prefix + ":G2dVettore";
        }

        #endregion

        public override string ToString()
        {
            // Formats with the current culture, unlike the XML path. Where the decimal separator
            // is a comma, (1.5, 2) prints as 1,5,2.
            return m_u.ToString() + "," + m_v.ToString();
        }
    }
}
