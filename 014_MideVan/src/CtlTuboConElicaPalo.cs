/*
 * Describes a hollow shaft with a helix. The shaft has a length and inner and outer diameters; the
 * helix has an outer diameter, inner and outer thicknesses and a pitch. The element also carries a
 * name, notes and a colour. Wall thickness, ring area, the G2d moment, the modulus and the gross
 * area are computed on each call from the stored fields, so nothing cached can fall out of step.
 * Nested comparers sort by name, shaft outer diameter or helix outer diameter in either direction.
 * Equals and the XML methods check or write the fields first, then the base state, with the base
 * content nested inside this element.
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
    public sealed class CtlTuboConElicaPalo
        : CtlElemento
    {
        private string m_nome;
        private string m_note;
        /// <summary>
        /// Shaft length: read only by Equals and the XML methods, and used by none of the computed
        /// values.
        /// </summary>
        private double m_lf;
        /// <summary>
        /// Inner and outer shaft diameters: AreaFusto and MomJFusto pass them to G2d in this order,
        /// and SpessoreFusto is half their difference.
        /// </summary>
        private double m_dfi;
        private double m_dfe;
        /// <summary>
        /// Helix outer diameter: AreaLorda uses it instead of dfe only when pe, sei and see are all
        /// greater than zero.
        /// </summary>
        private double m_dee;
        private double m_sei;
        private double m_see;
        private double m_pe;
        /// <summary>
        /// Colour, written to XML and compared as its ARGB integer.
        /// </summary>
        private Color m_cl;

        /// <summary>
        /// Typed forward to the base static method; it adds no ordering of its own.
        /// </summary>
        protected internal static new int ConfrontaPerNumeroScelteCres(CtlTuboConElicaPalo x, CtlTuboConElicaPalo y)
        {
            return CtlElemento.ConfrontaPerNumeroScelteCres(x, y);
        }

        protected internal static new int ConfrontaPerNumeroScelteDecr(CtlTuboConElicaPalo x, CtlTuboConElicaPalo y)
        {
            return CtlElemento.ConfrontaPerNumeroScelteDecr(x, y);
        }

        protected internal static new int ConfrontaPerDataUltimaSceltaCres(CtlTuboConElicaPalo x, CtlTuboConElicaPalo y)
        {
            return CtlElemento.ConfrontaPerDataUltimaSceltaCres(x, y);
        }

        protected internal static new int ConfrontaPerDataUltimaSceltaDecr(CtlTuboConElicaPalo x, CtlTuboConElicaPalo y)
        {
            return CtlElemento.ConfrontaPerDataUltimaSceltaDecr(x, y);
        }

        /// <summary>
        /// Ascending ordinal name order, by UTF-16 code values, so uppercase letters come before
        /// lowercase ones.
        /// </summary>
        public class ConfrontaPerNomeCres : IComparer, IComparer<CtlTuboConElicaPalo>
        {
            public ConfrontaPerNomeCres() { }

            public int Compare(object x, object y)
            {
                // Nulls sort last, and two nulls are equal. The typed overload reads fields
                // directly, so null handling exists only here.
                if ((x == null) && (y == null)) return 0;
                else if (x == null) return 1;
                else if (y == null) return -1;
                else
                {
                    // An argument of another non-null type throws InvalidCastException at this
                    // cast.
                    CtlTuboConElicaPalo oggx = (CtlTuboConElicaPalo)x;
                    CtlTuboConElicaPalo oggy = (CtlTuboConElicaPalo)y;
                    return Compare(oggx, oggy);
                }
            }

            public int Compare(CtlTuboConElicaPalo x, CtlTuboConElicaPalo y)
            {
                // Folds the ordinal result to -1, 0 or +1.
                if (String.CompareOrdinal(x.m_nome, y.m_nome) < 0) return -1;
                else if (String.CompareOrdinal(x.m_nome, y.m_nome) > 0) return +1;
                else return 0;
            }
        }

        /// <summary>
        /// Reverses the name order, but nulls still go last.
        /// </summary>
        public class ConfrontaPerNomeDecr : IComparer, IComparer<CtlTuboConElicaPalo>
        {
            public ConfrontaPerNomeDecr() { }

            public int Compare(object x, object y)
            {
                if ((x == null) && (y == null)) return 0;
                else if (x == null) return 1;
                else if (y == null) return -1;
                else
                {
                    CtlTuboConElicaPalo oggx = (CtlTuboConElicaPalo)x;
                    CtlTuboConElicaPalo oggy = (CtlTuboConElicaPalo)y;
                    return Compare(oggx, oggy);
                }
            }

            public int Compare(CtlTuboConElicaPalo x, CtlTuboConElicaPalo y)
            {
                if (String.CompareOrdinal(x.m_nome, y.m_nome) < 0) return +1;
                else if (String.CompareOrdinal(x.m_nome, y.m_nome) > 0) return -1;
                else return 0;
            }
        }

        /// <summary>
        /// Orders by shaft outer diameter: dfe 60 sorts before dfe 90. A NaN diameter compares
        /// equal to anything.
        /// </summary>
        public class ConfrontaPerDiametroEsternoFustoCres : IComparer, IComparer<CtlTuboConElicaPalo>
        {
            public ConfrontaPerDiametroEsternoFustoCres() { }

            public int Compare(object x, object y)
            {
                if ((x == null) && (y == null)) return 0;
                else if (x == null) return 1;
                else if (y == null) return -1;
                else
                {
                    CtlTuboConElicaPalo oggx = (CtlTuboConElicaPalo)x;
                    CtlTuboConElicaPalo oggy = (CtlTuboConElicaPalo)y;
                    return Compare(oggx, oggy);
                }
            }

            public int Compare(CtlTuboConElicaPalo x, CtlTuboConElicaPalo y)
            {
                if (x.m_dfe < y.m_dfe) return -1;
                else if (x.m_dfe > y.m_dfe) return +1;
                else return 0;
            }
        }

        /// <summary>
        /// Descending shaft outer diameter, with the signs of the ascending comparer swapped.
        /// </summary>
        public class ConfrontaPerDiametroEsternoFustoDecr : IComparer, IComparer<CtlTuboConElicaPalo>
        {
            public ConfrontaPerDiametroEsternoFustoDecr() { }

            public int Compare(object x, object y)
            {
                if ((x == null) && (y == null)) return 0;
                else if (x == null) return 1;
                else if (y == null) return -1;
                else
                {
                    CtlTuboConElicaPalo oggx = (CtlTuboConElicaPalo)x;
                    CtlTuboConElicaPalo oggy = (CtlTuboConElicaPalo)y;
                    return Compare(oggx, oggy);
                }
            }

            public int Compare(CtlTuboConElicaPalo x, CtlTuboConElicaPalo y)
            {
                if (x.m_dfe < y.m_dfe) return +1;
                else if (x.m_dfe > y.m_dfe) return -1;
                else return 0;
            }
        }

        /// <summary>
        /// Orders by helix outer diameter, whether or not AreaLorda would actually use it.
        /// </summary>
        public class ConfrontaPerDiametroEsternoElicaCres : IComparer, IComparer<CtlTuboConElicaPalo>
        {
            public ConfrontaPerDiametroEsternoElicaCres() { }

            public int Compare(object x, object y)
            {
                if ((x == null) && (y == null)) return 0;
                else if (x == null) return 1;
                else if (y == null) return -1;
                else
                {
                    CtlTuboConElicaPalo oggx = (CtlTuboConElicaPalo)x;
                    CtlTuboConElicaPalo oggy = (CtlTuboConElicaPalo)y;
                    return Compare(oggx, oggy);
                }
            }

            public int Compare(CtlTuboConElicaPalo x, CtlTuboConElicaPalo y)
            {
                if (x.m_dee < y.m_dee) return -1;
                else if (x.m_dee > y.m_dee) return +1;
                else return 0;
            }
        }

        /// <summary>
        /// Descending helix outer diameter.
        /// </summary>
        public class ConfrontaPerDiametroEsternoElicaDecr : IComparer, IComparer<CtlTuboConElicaPalo>
        {
            public ConfrontaPerDiametroEsternoElicaDecr() { }

            public int Compare(object x, object y)
            {
                if ((x == null) && (y == null)) return 0;
                else if (x == null) return 1;
                else if (y == null) return -1;
                else
                {
                    CtlTuboConElicaPalo oggx = (CtlTuboConElicaPalo)x;
                    CtlTuboConElicaPalo oggy = (CtlTuboConElicaPalo)y;
                    return Compare(oggx, oggy);
                }
            }

            public int Compare(CtlTuboConElicaPalo x, CtlTuboConElicaPalo y)
            {
                if (x.m_dee < y.m_dee) return +1;
                else if (x.m_dee > y.m_dee) return -1;
                else return 0;
            }
        }

        /// <summary>
        /// Every dimension starts at zero, so AreaLorda falls back to dfe, which is 0, and
        /// ModWelFusto returns 0 without dividing.
        /// </summary>
        public CtlTuboConElicaPalo()
        {
            m_nome = String.Empty;
            m_note = String.Empty;
            m_lf = 0;
            m_dfi = 0;
            m_dfe = 0;
            m_dee = 0;
            m_sei = 0;
            m_see = 0;
            m_pe = 0;
            m_cl = Color.Blue;
        }

        /// <summary>
        /// Parameters follow the order lf, dfi, dfe, dee, sei, see, pe, all doubles, so swapped
        /// arguments still compile; nothing is range-checked.
        /// </summary>
        public CtlTuboConElicaPalo(string nome, string note, double lf, double dfi, double dfe, double dee, double sei, double see, double pe, Color cl)
        {
            m_nome = nome;
            m_note = note;
            m_lf = lf;
            m_dfi = dfi;
            m_dfe = dfe;
            m_dee = dee;
            m_sei = sei;
            m_see = see;
            m_pe = pe;
            m_cl = cl;
        }

        /// <summary>
        /// Copies the base state through base(o), then every stored field; the derived quantities
        /// need no copying because they are recomputed.
        /// </summary>
        public CtlTuboConElicaPalo(CtlTuboConElicaPalo o)
            : base(o)
        {
            this.m_nome = o.m_nome;
            this.m_note = o.m_note;
            this.m_lf = o.m_lf;
            this.m_dfi = o.m_dfi;
            this.m_dfe = o.m_dfe;
            this.m_dee = o.m_dee;
            this.m_sei = o.m_sei;
            this.m_see = o.m_see;
            this.m_pe = o.m_pe;
            this.m_cl = o.m_cl;
        }

        public String Nome { get { return m_nome; } set { m_nome = value; } }
        public string Note { get { return m_note; } set { m_note = value; } }
        public double LunghezzaFusto { get { return m_lf; } set { m_lf = value; } }
        public double DiametroInternoFusto { get { return m_dfi; } set { m_dfi = value; } }
        public double DiametroEsternoFusto { get { return m_dfe; } set { m_dfe = value; } }
        /// <summary>
        /// Derived rather than stored: the getter returns (dfe − dfi) / 2, and the setter keeps dfi
        /// and rebuilds dfe. With dfi 80 and value 5, dfe becomes 90 and the getter returns 5
        /// again. The value is negative if dfe is below dfi.
        /// </summary>
        public double SpessoreFusto { get { return ((0.5 * (m_dfe - m_dfi))); } set { m_dfe = m_dfi + (2 * value); } }
        public double DiametroEsternoElica { get { return m_dee; } set { m_dee = value; } }
        public double SpessoreInternoElica { get { return m_sei; } set { m_sei = value; } }
        public double SpessoreEsternoElica { get { return m_see; } set { m_see = value; } }
        public double PassoElica { get { return m_pe; } set { m_pe = value; } }
        public Color Colore { get { return m_cl; } set { m_cl = value; } }

        /// <summary>
        /// Passes the inner diameter first and the outer second to G2d.AreaCorona; swapping them
        /// changes the input.
        /// </summary>
        public double AreaFusto()
        {
            return G2d.AreaCorona(m_dfi, m_dfe);
        }

        public double MomJFusto()
        {
            return G2d.MomJCorona(m_dfi, m_dfe);
        }

        /// <summary>
        /// Divides the G2d moment by the outer radius dfe / 2: a moment of 1000 with dfe 20 gives
        /// 1000 / 10 = 100. A zero or negative dfe returns 0 instead of dividing.
        /// </summary>
        public double ModWelFusto()
        {
            double amj = MomJFusto();
            double w = (0.5 * m_dfe);
            if (w > 0) return (amj / w);
            else return 0;
        }

        /// <summary>
        /// The helix counts only when pitch and both helix thicknesses are positive. With pe 100,
        /// sei 5 and see 0, the helix is ignored and the area comes from dfe.
        /// </summary>
        public double AreaLorda()
        {
            if ((m_pe > 0) && (m_sei > 0) && (m_see > 0)) return (G2d.AreaCerchio(m_dee));
            else return (G2d.AreaCerchio(m_dfe));
        }

        /// <summary>
        /// Built through the copy constructor, so the clone carries both the base state and these
        /// fields, and its runtime type is CtlTuboConElicaPalo.
        /// </summary>
        public override CtlElemento Clone()
        {
            return new CtlTuboConElicaPalo(this);
        }

        public override bool Equals(object obj)
        {
            // The base comparison runs first; if it fails, no field here is examined.
            if (!base.Equals(obj)) return false;
            if (obj == null) return false;
            if (!(obj is CtlTuboConElicaPalo)) return false;
            CtlTuboConElicaPalo o = (CtlTuboConElicaPalo)obj;
            if (String.CompareOrdinal(this.m_nome, o.m_nome) != 0) return false;
            if (String.CompareOrdinal(this.m_note, o.m_note) != 0) return false;
            // Exact double comparisons: 0.1 + 0.2 does not equal 0.3 here, and NaN never matches.
            if (this.m_lf != o.m_lf) return false;
            if (this.m_dfi != o.m_dfi) return false;
            if (this.m_dfe != o.m_dfe) return false;
            if (this.m_dee != o.m_dee) return false;
            if (this.m_sei != o.m_sei) return false;
            if (this.m_see != o.m_see) return false;
            if (this.m_pe != o.m_pe) return false;
            // Colours match by ARGB value alone, so a named colour equals the unnamed one rebuilt
            // from XML.
            if (this.m_cl.ToArgb() != o.m_cl.ToArgb()) return false;
            return true;
        }
        /// <summary>
        /// A null left side gives true only when the right side is also null, and so != gives
        /// false in that case.
        /// </summary>
        public static bool operator ==(CtlTuboConElicaPalo a, CtlTuboConElicaPalo b)
        {
            if ((object)a == null) return ((object)b == null);
            return a.Equals(b);
        }
        public static bool operator !=(CtlTuboConElicaPalo a, CtlTuboConElicaPalo b)
        {
            return !(a == b);
        }

        public override void ConvertiInXml(System.Xml.XmlWriter wrt, string ns_uri)
        {
            // The element name has to agree with ConvertiDaXml and NomeElementoXml.
            wrt.WriteStartElement(@"CtlTuboConElicaPalo", ns_uri);
            // versione goes first because the reader demands it as the first attribute.
            wrt.WriteAttributeString(@"versione", ns_uri, "1.0");
            wrt.WriteAttributeString(@"nome", ns_uri, m_nome);
            wrt.WriteAttributeString(@"note", ns_uri, m_note);
            wrt.WriteAttributeString(@"lf", ns_uri, XmlConvert.ToString(m_lf));
            wrt.WriteAttributeString(@"dfi", ns_uri, XmlConvert.ToString(m_dfi));
            wrt.WriteAttributeString(@"dfe", ns_uri, XmlConvert.ToString(m_dfe));
            wrt.WriteAttributeString(@"dee", ns_uri, XmlConvert.ToString(m_dee));
            wrt.WriteAttributeString(@"sei", ns_uri, XmlConvert.ToString(m_sei));
            wrt.WriteAttributeString(@"see", ns_uri, XmlConvert.ToString(m_see));
            wrt.WriteAttributeString(@"pe", ns_uri, XmlConvert.ToString(m_pe));
            // The colour is stored as a signed ARGB integer for Color.FromArgb to rebuild.
            wrt.WriteAttributeString(@"cl", ns_uri, XmlConvert.ToString(m_cl.ToArgb()));
            //----
            base.ConvertiInXml(wrt, ns_uri);
            //----
            wrt.WriteEndElement();
        }

        public override void ConvertiDaXml(XmlReader rdr, string ns_uri)
        {
            // Fails unless the reader is on this element's start tag.
            if ((rdr.NodeType != XmlNodeType.Element) ||
                (String.CompareOrdinal(rdr.LocalName, @"CtlTuboConElicaPalo") != 0)) throw new ErrXmlConvNomeElementoException("CtlTuboConElicaPalo", rdr.LocalName);
            // versione must be the first attribute and equal "1.0"; any other value throws.
            if ((!rdr.MoveToFirstAttribute()) || (String.CompareOrdinal(rdr.LocalName, @"versione") != 0)) throw new ErrXmlConvAttributoMancanteException("CtlTuboConElicaPalo", "versione");
            if (String.CompareOrdinal(rdr.Value, "1.0") != 0) throw new ErrXmlConvVersioneException("CtlTuboConElicaPalo", rdr.Value); //-- unica per tutte le versioni nulla cambia
            // Visits every attribute. Unmatched names, versione among them, are skipped, an absent
            // attribute keeps its current value, and bad numeric text makes XmlConvert throw.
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
                    case @"lf":
                        m_lf = XmlConvert.ToDouble(rdr.Value);
                        break;
                    case "dfi":
                        m_dfi = XmlConvert.ToDouble(rdr.Value);
                        break;
                    case "dfe":
                        m_dfe = XmlConvert.ToDouble(rdr.Value);
                        break;
                    case "dee":
                        m_dee = XmlConvert.ToDouble(rdr.Value);
                        break;
                    case "sei":
                        m_sei = XmlConvert.ToDouble(rdr.Value);
                        break;
                    case "see":
                        m_see = XmlConvert.ToDouble(rdr.Value);
                        break;
                    case "pe":
                        m_pe = XmlConvert.ToDouble(rdr.Value);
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
            // Read moves past the start tag. A node no deeper than the element means there is no
            // content, for example a self-closing tag.
            rdr.Read(); if (rdr.Depth <= depth) return;
            //-- in alcuni casi, che per il momento non gestisco, potrei aver bisogno di rileggere alcuni elementi dello stesso
            //-- livello della classe che dovrei esaminare; in tal caso dovrei fare una sequenza di rdr.read fino a trovare il
            //-- tag di fine oppure quello per cui procedere con il trattamento
            while (true)
            {
                // Skips non-element nodes such as whitespace. If the depth climbs back to the
                // element's level, no child element was present and the method returns.
                if (rdr.NodeType != XmlNodeType.Element) { rdr.Read(); if (rdr.Depth <= depth) return; /*-- controllo a parte perchč nei casi in cui non entro nel ciclo viene gestito da sopra --*/ continue; }
                //----
                base.ConvertiDaXml(rdr, ns_uri);
                //----
                XmlConv.XmlEsciDaElemento(rdr, depth);
                // Hands only the first child element to base.ConvertiDaXml, in line with where
                // ConvertiInXml puts the base content, then passes the depth to
                // XmlConv.XmlEsciDaElemento and stops looping.
                break;
            }
        }


        public static String NomeElementoXml(string ns_prefix)
        {
            // A null or empty prefix yields the bare name; the prefix "x" yields
            // "x:CtlTuboConElicaPalo".
            if (String.IsNullOrEmpty(ns_prefix)) return @"CtlTuboConElicaPalo"; else return ns_prefix + @":CtlTuboConElicaPalo" ;
        }
    }
}
