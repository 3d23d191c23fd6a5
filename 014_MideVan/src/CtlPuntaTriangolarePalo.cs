/*
 * Describes a triangular-prism element by name, notes, height, width, thickness and colour, on top
 * of the state kept by CtlElemento. Nested comparer classes sort instances by name, height or
 * width in either direction, and static methods pass the base ordering by choice count and by last
 * choice date through with typed parameters. Equality checks the base state first and then every
 * field here. ConvertiInXml writes the fields as attributes and then lets the base write its
 * content inside the same element. ConvertiDaXml reads that layout back in the same order.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Drawing;
using Microsoft.VisualBasic;
using System.Xml;

namespace MideVan
{
    [Serializable()]
    public sealed class CtlPuntaTriangolarePalo
        : CtlElemento
    {
        /// <summary>
        /// Name, compared ordinally by the name comparers and by Equals; the default constructor
        /// sets it to an empty string, not null.
        /// </summary>
        private string m_nome;
        private string m_note;
        /// <summary>
        /// Height, width and thickness, exposed as Altezza, Larghezza and Spessore; Volume
        /// multiplies all three, and XmlConvert writes them in a culture-independent form.
        /// </summary>
        private double m_al;
        private double m_la;
        private double m_sp;
        /// <summary>
        /// Colour, kept as a Color but written to XML and compared as its ARGB integer.
        /// </summary>
        private Color m_cl;

        /// <summary>
        /// Hides the base static method of the same name with typed parameters and only forwards to
        /// it, so the order by choice count is the one CtlElemento defines.
        /// </summary>
        protected internal static new int ConfrontaPerNumeroScelteCres(CtlPuntaTriangolarePalo x, CtlPuntaTriangolarePalo y)
        {
            return CtlElemento.ConfrontaPerNumeroScelteCres(x, y);
        }

        protected internal static new int ConfrontaPerNumeroScelteDecr(CtlPuntaTriangolarePalo x, CtlPuntaTriangolarePalo y)
        {
            return CtlElemento.ConfrontaPerNumeroScelteDecr(x, y);
        }

        protected internal static new int ConfrontaPerDataUltimaSceltaCres(CtlPuntaTriangolarePalo x, CtlPuntaTriangolarePalo y)
        {
            return CtlElemento.ConfrontaPerDataUltimaSceltaCres(x, y);
        }

        protected internal static new int ConfrontaPerDataUltimaSceltaDecr(CtlPuntaTriangolarePalo x, CtlPuntaTriangolarePalo y)
        {
            return CtlElemento.ConfrontaPerDataUltimaSceltaDecr(x, y);
        }

        /// <summary>
        /// Sorts by name with String.CompareOrdinal, so order follows UTF-16 code values: "Zeta"
        /// comes before "alfa" because 'Z' is 0x5A and 'a' is 0x61.
        /// </summary>
        public class ConfrontaPerNomeCres : IComparer, IComparer<CtlPuntaTriangolarePalo>
        {
            public ConfrontaPerNomeCres() { }

            public int Compare(object x, object y)
            {
                // Nulls go last: a null x returns 1, a null y returns -1, and two nulls are equal.
                // Only this object overload deals with null, because the typed overload reads
                // fields of both arguments.
                if ((x == null) && (y == null)) return 0;
                else if (x == null) return 1;
                else if (y == null) return -1;
                else
                {
                    // A non-null argument of another type makes this cast throw
                    // InvalidCastException.
                    CtlPuntaTriangolarePalo oggx = (CtlPuntaTriangolarePalo)x;
                    CtlPuntaTriangolarePalo oggy = (CtlPuntaTriangolarePalo)y;
                    return Compare(oggx, oggy);
                }
            }

            public int Compare(CtlPuntaTriangolarePalo x, CtlPuntaTriangolarePalo y)
            {
                // Folds the ordinal difference to -1, 0 or +1.
                if (String.CompareOrdinal(x.m_nome, y.m_nome) < 0) return -1;
                else if (String.CompareOrdinal(x.m_nome, y.m_nome) > 0) return +1;
                else return 0;
            }
        }

        /// <summary>
        /// Uses the same ordinal key with the signs swapped, so "b" sorts before "a"; the object
        /// overload still puts nulls last, not first.
        /// </summary>
        public class ConfrontaPerNomeDecr : IComparer, IComparer<CtlPuntaTriangolarePalo>
        {
            public ConfrontaPerNomeDecr() { }

            public int Compare(object x, object y)
            {
                if ((x == null) && (y == null)) return 0;
                else if (x == null) return 1;
                else if (y == null) return -1;
                else
                {
                    CtlPuntaTriangolarePalo oggx = (CtlPuntaTriangolarePalo)x;
                    CtlPuntaTriangolarePalo oggy = (CtlPuntaTriangolarePalo)y;
                    return Compare(oggx, oggy);
                }
            }

            public int Compare(CtlPuntaTriangolarePalo x, CtlPuntaTriangolarePalo y)
            {
                if (String.CompareOrdinal(x.m_nome, y.m_nome) < 0) return +1;
                else if (String.CompareOrdinal(x.m_nome, y.m_nome) > 0) return -1;
                else return 0;
            }
        }

        /// <summary>
        /// Orders by height using &lt; and &gt;. If either height is NaN, both tests are false and
        /// the pair counts as equal.
        /// </summary>
        public class ConfrontaPerAltezzaCres : IComparer, IComparer<CtlPuntaTriangolarePalo>
        {
            public ConfrontaPerAltezzaCres() { }

            public int Compare(object x, object y)
            {
                if ((x == null) && (y == null)) return 0;
                else if (x == null) return 1;
                else if (y == null) return -1;
                else
                {
                    CtlPuntaTriangolarePalo oggx = (CtlPuntaTriangolarePalo)x;
                    CtlPuntaTriangolarePalo oggy = (CtlPuntaTriangolarePalo)y;
                    return Compare(oggx, oggy);
                }
            }

            public int Compare(CtlPuntaTriangolarePalo x, CtlPuntaTriangolarePalo y)
            {
                if (x.m_al < y.m_al) return -1;
                else if (x.m_al > y.m_al) return +1;
                else return 0;
            }
        }

        /// <summary>
        /// Descending height: for heights 3 and 7, Compare(3, 7) returns +1, which puts 7 first.
        /// </summary>
        public class ConfrontaPerAltezzaDecr : IComparer, IComparer<CtlPuntaTriangolarePalo>
        {
            public ConfrontaPerAltezzaDecr() { }

            public int Compare(object x, object y)
            {
                if ((x == null) && (y == null)) return 0;
                else if (x == null) return 1;
                else if (y == null) return -1;
                else
                {
                    CtlPuntaTriangolarePalo oggx = (CtlPuntaTriangolarePalo)x;
                    CtlPuntaTriangolarePalo oggy = (CtlPuntaTriangolarePalo)y;
                    return Compare(oggx, oggy);
                }
            }

            public int Compare(CtlPuntaTriangolarePalo x, CtlPuntaTriangolarePalo y)
            {
                if (x.m_al < y.m_al) return +1;
                else if (x.m_al > y.m_al) return -1;
                else return 0;
            }
        }

        /// <summary>
        /// Applies the same scheme to width.
        /// </summary>
        public class ConfrontaPerLarghezzaCres : IComparer, IComparer<CtlPuntaTriangolarePalo>
        {
            public ConfrontaPerLarghezzaCres() { }

            public int Compare(object x, object y)
            {
                if ((x == null) && (y == null)) return 0;
                else if (x == null) return 1;
                else if (y == null) return -1;
                else
                {
                    CtlPuntaTriangolarePalo oggx = (CtlPuntaTriangolarePalo)x;
                    CtlPuntaTriangolarePalo oggy = (CtlPuntaTriangolarePalo)y;
                    return Compare(oggx, oggy);
                }
            }

            public int Compare(CtlPuntaTriangolarePalo x, CtlPuntaTriangolarePalo y)
            {
                if (x.m_la < y.m_la) return -1;
                else if (x.m_la > y.m_la) return +1;
                else return 0;
            }
        }

        /// <summary>
        /// Descending width, with nulls still last through the object overload.
        /// </summary>
        public class ConfrontaPerLarghezzaDecr : IComparer, IComparer<CtlPuntaTriangolarePalo>
        {
            public ConfrontaPerLarghezzaDecr() { }

            public int Compare(object x, object y)
            {
                if ((x == null) && (y == null)) return 0;
                else if (x == null) return 1;
                else if (y == null) return -1;
                else
                {
                    CtlPuntaTriangolarePalo oggx = (CtlPuntaTriangolarePalo)x;
                    CtlPuntaTriangolarePalo oggy = (CtlPuntaTriangolarePalo)y;
                    return Compare(oggx, oggy);
                }
            }

            public int Compare(CtlPuntaTriangolarePalo x, CtlPuntaTriangolarePalo y)
            {
                if (x.m_la < y.m_la) return +1;
                else if (x.m_la > y.m_la) return -1;
                else return 0;
            }
        }

        /// <summary>
        /// Defaults are empty strings, zero dimensions and blue, so Volume starts at 0.
        /// </summary>
        public CtlPuntaTriangolarePalo()
        {
            m_nome = String.Empty;
            m_note = String.Empty;
            m_al = 0;
            m_la = 0;
            m_sp = 0;
            m_cl = Color.Blue;
        }

        /// <summary>
        /// Stores the arguments as given, with no range check; the base part comes from
        /// CtlElemento's parameterless constructor.
        /// </summary>
        public CtlPuntaTriangolarePalo(string nome, string note, double al, double la, double sp, Color cl)
        {
            m_nome = nome;
            m_note = note;
            m_al = al;
            m_la = la;
            m_sp = sp;
            m_cl = cl;
        }

        /// <summary>
        /// base(o) copies the CtlElemento state before the fields here are copied. Strings are
        /// shared references, which is harmless because strings are immutable.
        /// </summary>
        public CtlPuntaTriangolarePalo(CtlPuntaTriangolarePalo o)
            : base(o)
        {
            this.m_nome = o.m_nome;
            this.m_note = o.m_note;
            this.m_al = o.m_al;
            this.m_la = o.m_la;
            this.m_sp = o.m_sp;
            this.m_cl = o.m_cl;
        }

        public String Nome { get { return m_nome; } set { m_nome = value; } }
        public string Note { get { return m_note; } set { m_note = value; } }
        public double Altezza { get { return m_al; } set { m_al = value; } }
        public double Larghezza { get { return m_la; } set { m_la = value; } }
        public double Spessore { get { return m_sp; } set { m_sp = value; } }
        public Color Colore { get { return m_cl; } set { m_cl = value; } }

        /// <summary>
        /// Half of height × width × thickness: a triangle of base and height extruded by the
        /// thickness. For 10, 4 and 2 this gives 0.5 × 10 × 4 × 2 = 40, in the cube of whatever
        /// unit the dimensions use.
        /// </summary>
        public double Volume()
        {
            return (0.5 * m_al * m_la * m_sp);
        }

        /// <summary>
        /// Goes through the copy constructor, so the clone keeps both the base state and the fields
        /// here, and its runtime type stays CtlPuntaTriangolarePalo.
        /// </summary>
        public override CtlElemento Clone()
        {
            return new CtlPuntaTriangolarePalo(this);
        }

        public override bool Equals(object obj)
        {
            // The base state is checked first; a false from CtlElemento.Equals ends the test
            // before any field here is looked at.
            if (!base.Equals(obj)) return false;
            if (obj == null) return false;
            if (!(obj is CtlPuntaTriangolarePalo)) return false;
            CtlPuntaTriangolarePalo o = (CtlPuntaTriangolarePalo)obj;
            if (String.CompareOrdinal(this.m_nome, o.m_nome) != 0) return false;
            if (String.CompareOrdinal(this.m_note, o.m_note) != 0) return false;
            // Dimensions are compared with !=, so they must match exactly, and a NaN never equals
            // itself.
            if (this.m_al != o.m_al) return false;
            if (this.m_la != o.m_la) return false;
            if (this.m_sp != o.m_sp) return false;
            // Comparing ToArgb ignores how the Color was built, so Color.Blue and the colour
            // Color.FromArgb rebuilds from its ARGB value count as equal. This keeps an object
            // read back from XML equal to the one written.
            if (this.m_cl.ToArgb() != o.m_cl.ToArgb()) return false;
            return true;
        }
        /// <summary>
        /// A null left operand yields true only when b is also null. So a == null is true
        /// for a null a, and != is then false.
        /// </summary>
        public static bool operator ==(CtlPuntaTriangolarePalo a, CtlPuntaTriangolarePalo b)
        {
            if ((object)a == null) return ((object)b == null);
            return a.Equals(b);
        }
        public static bool operator !=(CtlPuntaTriangolarePalo a, CtlPuntaTriangolarePalo b)
        {
            return !(a == b);
        }

        public override void ConvertiInXml(System.Xml.XmlWriter wrt, string ns_uri)
        {
            // This element name must match the one ConvertiDaXml checks and the one
            // NomeElementoXml builds.
            wrt.WriteStartElement(@"CtlPuntaTriangolarePalo", ns_uri);
            // versione is written first because ConvertiDaXml requires it as the first attribute.
            wrt.WriteAttributeString(@"versione", ns_uri, "1.0");
            wrt.WriteAttributeString(@"nome", ns_uri, m_nome);
            wrt.WriteAttributeString(@"note", ns_uri, m_note);
            wrt.WriteAttributeString(@"al", ns_uri, XmlConvert.ToString(m_al));
            wrt.WriteAttributeString(@"la", ns_uri, XmlConvert.ToString(m_la));
            wrt.WriteAttributeString(@"sp", ns_uri, XmlConvert.ToString(m_sp));
            // The colour is saved as a signed ARGB integer, which Color.FromArgb turns back into a
            // Color on reading.
            wrt.WriteAttributeString(@"cl", ns_uri, XmlConvert.ToString(m_cl.ToArgb()));
            //----
            base.ConvertiInXml(wrt, ns_uri);
            //----
            wrt.WriteEndElement();
        }

        public override void ConvertiDaXml(XmlReader rdr, string ns_uri)
        {
            // The reader must be on the start of this element; any other node type or name throws.
            if ((rdr.NodeType != XmlNodeType.Element) ||
                (String.CompareOrdinal(rdr.LocalName, @"CtlPuntaTriangolarePalo") != 0)) throw new ErrXmlConvNomeElementoException("CtlPuntaTriangolarePalo", rdr.LocalName);
            // The first attribute must be versione with the value "1.0"; otherwise reading stops
            // with an exception.
            if ((!rdr.MoveToFirstAttribute()) || (String.CompareOrdinal(rdr.LocalName, @"versione") != 0)) throw new ErrXmlConvAttributoMancanteException("CtlPuntaTriangolarePalo", "versione");
            if (String.CompareOrdinal(rdr.Value, "1.0") != 0) throw new ErrXmlConvVersioneException("CtlPuntaTriangolarePalo", rdr.Value); //-- unica per tutte le versioni nulla cambia
            // Walks every attribute starting from versione. versione and unknown names match no
            // case and are skipped, a missing attribute leaves its field unchanged, and a
            // malformed number makes XmlConvert throw.
            do
            {
                switch (rdr.LocalName)
                {
                    case @"nome":
                        m_nome = rdr.Value;
                        break;
                    case @"note":
                        m_note = rdr.Value;
                        break;
                    case @"al":
                        m_al = XmlConvert.ToDouble(rdr.Value);
                        break;
                    case "la":
                        m_la = XmlConvert.ToDouble(rdr.Value);
                        break;
                    case "sp":
                        m_sp = XmlConvert.ToDouble(rdr.Value);
                        break;
                    case "cl":
                        m_cl = Color.FromArgb(XmlConvert.ToInt32(rdr.Value));
                        break;
                }
            } while (rdr.MoveToNextAttribute());
            //----
            rdr.MoveToElement();
            //----
            int depth = rdr.Depth;
            // After going back to the element, Read moves to the next node. If that node is not
            // deeper, the element had no content, as with a self-closing tag, and nothing more is
            // read.
            rdr.Read(); if (rdr.Depth <= depth) return;
            //-- in alcuni casi, che per il momento non gestisco, potrei aver bisogno di rileggere alcuni elementi dello stesso
            //-- livello della classe che dovrei esaminare; in tal caso dovrei fare una sequenza di rdr.read fino a trovare il
            //-- tag di fine oppure quello per cui procedere con il trattamento
            while (true)
            {
                // Whitespace, comments and other non-element nodes are skipped. Reaching a depth
                // at or above the element's own means its end came before any child element.
                if (rdr.NodeType != XmlNodeType.Element) { rdr.Read(); if (rdr.Depth <= depth) return; /*-- controllo a parte perchč nei casi in cui non entro nel ciclo viene gestito da sopra --*/ continue; }
                //----
                base.ConvertiDaXml(rdr, ns_uri);
                //----
                XmlConv.XmlEsciDaElemento(rdr, depth);
                // Only the first child element goes to base.ConvertiDaXml, matching ConvertiInXml,
                // where the base writes after the attributes; XmlConv.XmlEsciDaElemento then gets
                // the element's depth before the loop ends.
                break;
            }
        }


        public static String NomeElementoXml(string ns_prefix)
        {
            // A null or empty prefix gives the bare name, and "mv" gives
            // "mv:CtlPuntaTriangolarePalo".
            if (String.IsNullOrEmpty(ns_prefix)) return @"CtlPuntaTriangolarePalo"; else return ns_prefix + @":CtlPuntaTriangolarePalo" ;
        }
    }
}
