using System;
using System.Collections.Generic;
using System.Globalization;
using System.Text;
using System.Xml;
using System.Xml.XPath;
using Microsoft.VisualBasic.CompilerServices;

namespace MideVan
{
    /// <summary>
    /// Funzioni di servizio per la conversione in/da XML: collezioni di oggetti
    /// IXmlConvertibile, vettori di numeri, testi, apertura e scrittura dei file e sostituzione
    /// di elementi in file esistenti.
    /// </summary>
    /// <remarks>
    /// Ogni funzione di lettura si aspetta il lettore posizionato sull'elemento da leggere e lo
    /// lascia oltre la fine dello stesso, come fanno i metodi ConvertiDaXml.
    /// </remarks>
    [StandardModule]
    public static partial class XmlConv
    {
        // ********************************************************************
        // Collezioni
        // ********************************************************************

        /// <summary>
        /// Scrive gli elementi della collezione, nell'ordine, dentro un elemento che ne riporta
        /// il numero.
        /// </summary>
        public static void XmlTCollectionSalva<T>(XmlWriter wrt, string ns_uri, ICollection<T> c) where T : IXmlConvertibile
        {
            wrt.WriteStartElement("XmlTCollection", ns_uri);
            wrt.WriteAttributeString("versione", ns_uri, "1.0");
            wrt.WriteAttributeString("n", ns_uri, XmlConvert.ToString(c.Count));
            foreach (T t in c)
                t.ConvertiInXml(wrt, ns_uri);
            wrt.WriteEndElement();
        }

        /// <summary>
        /// Legge gli elementi scritti da XmlTCollectionSalva e li aggiunge in coda alla
        /// collezione; ogni elemento è creato con il costruttore senza parametri di T.
        /// </summary>
        public static void XmlTCollectionLeggi<T>(XmlReader rdr, string ns_uri, ICollection<T> c) where T : IXmlConvertibile
        {
            if (rdr.NodeType != XmlNodeType.Element || rdr.LocalName != "XmlTCollection")
                throw new ErrXmlConvNomeElementoException("XmlTCollection", rdr.LocalName);
            if (!rdr.MoveToFirstAttribute() || rdr.LocalName != "versione")
                throw new ErrXmlConvAttributoMancanteException("XmlTCollection", "versione");
            if (rdr.Value != "1.0")
                throw new ErrXmlConvVersioneException("XmlTCollection", rdr.Value);
            if (!rdr.MoveToNextAttribute() || rdr.LocalName != "n")
                throw new ErrXmlConvAttributoMancanteException("XmlTCollection", "n");
            int n = XmlConvert.ToInt32(rdr.Value);
            rdr.MoveToElement();
            int depth = rdr.Depth;
            if (rdr.IsEmptyElement)
            {
                rdr.Read();
                return;
            }
            rdr.Read();
            for (int i = 0; i < n; i++)
            {
                while (rdr.NodeType != XmlNodeType.Element)
                {
                    if (rdr.Depth <= depth || rdr.EOF)
                    {
                        XmlEsciDaElemento(rdr, depth);
                        return;
                    }
                    rdr.Read();
                }
                // Un oggetto boxed, così anche le strutture ricevono i dati letti
                object o = Activator.CreateInstance(typeof(T), true);
                ((IXmlConvertibile)o).ConvertiDaXml(rdr, ns_uri);
                c.Add((T)o);
            }
            XmlEsciDaElemento(rdr, depth);
        }

        /// <summary>
        /// Legge gli elementi scritti da XmlTCollectionSalva e li restituisce in un vettore.
        /// </summary>
        public static T[] XmlTCollectionLeggi<T>(XmlReader rdr, string ns_uri) where T : IXmlConvertibile
        {
            List<T> l = new List<T>();
            XmlTCollectionLeggi<T>(rdr, ns_uri, l);
            return l.ToArray();
        }

        /// <summary>
        /// Porta il lettore oltre la fine dell'elemento di profondità depth nel quale si trova.
        /// Se il lettore è già fuori dall'elemento non lo sposta.
        /// </summary>
        public static void XmlEsciDaElemento(XmlReader rdr, int depth)
        {
            while (!rdr.EOF)
            {
                if (rdr.NodeType == XmlNodeType.Attribute)
                    rdr.MoveToElement();
                if (rdr.Depth < depth)
                    return;
                if (rdr.Depth == depth)
                {
                    if (rdr.NodeType == XmlNodeType.EndElement)
                        rdr.Read();
                    return;
                }
                rdr.Read();
            }
        }

        // ********************************************************************
        // Vettori e testi
        // ********************************************************************

        /// <summary>
        /// Scrive un vettore di numeri (anche null) come testo di un elemento.
        /// </summary>
        public static void XmlArrayDoubleSalva(XmlWriter wrt, string ns_uri, double[] v)
        {
            wrt.WriteStartElement("XmlArrayDouble", ns_uri);
            wrt.WriteAttributeString("versione", ns_uri, "1.0");
            // Un vettore null è scritto con numero -1, per essere riletto come null
            wrt.WriteAttributeString("n", ns_uri, XmlConvert.ToString(v == null ? -1 : v.Length));
            if (v != null && v.Length > 0)
            {
                StringBuilder sb = new StringBuilder();
                for (int i = 0; i < v.Length; i++)
                {
                    if (i > 0)
                        sb.Append(' ');
                    sb.Append(XmlConvert.ToString(v[i]));
                }
                wrt.WriteString(sb.ToString());
            }
            wrt.WriteEndElement();
        }

        /// <summary>
        /// Legge un vettore di numeri scritto da XmlArrayDoubleSalva.
        /// </summary>
        public static double[] XmlArrayDoubleLeggi(XmlReader rdr, string ns_uri)
        {
            if (rdr.NodeType != XmlNodeType.Element || rdr.LocalName != "XmlArrayDouble")
                throw new ErrXmlConvNomeElementoException("XmlArrayDouble", rdr.LocalName);
            if (!rdr.MoveToFirstAttribute() || rdr.LocalName != "versione")
                throw new ErrXmlConvAttributoMancanteException("XmlArrayDouble", "versione");
            if (rdr.Value != "1.0")
                throw new ErrXmlConvVersioneException("XmlArrayDouble", rdr.Value);
            if (!rdr.MoveToNextAttribute() || rdr.LocalName != "n")
                throw new ErrXmlConvAttributoMancanteException("XmlArrayDouble", "n");
            int n = XmlConvert.ToInt32(rdr.Value);
            rdr.MoveToElement();
            string s = rdr.ReadElementContentAsString();
            if (n < 0)
                return null;
            string[] vls = s.Split(new char[] { ' ', '\t', '\r', '\n' }, StringSplitOptions.RemoveEmptyEntries);
            if (vls.Length != n)
                throw new XmlException(string.Format("Elemento XML \"XmlArrayDouble\": attesi {0} valori, trovati {1}.", n, vls.Length));
            double[] v = new double[n];
            for (int i = 0; i < n; i++)
                v[i] = XmlConvert.ToDouble(vls[i]);
            return v;
        }

        /// <summary>
        /// Scrive un vettore di interi (anche null) come testo di un elemento.
        /// </summary>
        public static void XmlArrayIntegerSalva(XmlWriter wrt, string ns_uri, int[] v)
        {
            wrt.WriteStartElement("XmlArrayInteger", ns_uri);
            wrt.WriteAttributeString("versione", ns_uri, "1.0");
            wrt.WriteAttributeString("n", ns_uri, XmlConvert.ToString(v == null ? -1 : v.Length));
            if (v != null && v.Length > 0)
            {
                StringBuilder sb = new StringBuilder();
                for (int i = 0; i < v.Length; i++)
                {
                    if (i > 0)
                        sb.Append(' ');
                    sb.Append(XmlConvert.ToString(v[i]));
                }
                wrt.WriteString(sb.ToString());
            }
            wrt.WriteEndElement();
        }

        /// <summary>
        /// Legge un vettore di interi scritto da XmlArrayIntegerSalva.
        /// </summary>
        public static int[] XmlArrayIntegerLeggi(XmlReader rdr, string ns_uri)
        {
            int n = XmlArrayLeggiNumero(rdr, "XmlArrayInteger");
            string s = rdr.ReadElementContentAsString();
            if (n < 0)
                return null;
            string[] vls = s.Split(new char[] { ' ', '\t', '\r', '\n' }, StringSplitOptions.RemoveEmptyEntries);
            if (vls.Length != n)
                throw new XmlException(string.Format("Elemento XML \"XmlArrayInteger\": attesi {0} valori, trovati {1}.", n, vls.Length));
            int[] v = new int[n];
            for (int i = 0; i < n; i++)
                v[i] = XmlConvert.ToInt32(vls[i]);
            return v;
        }

        /// <summary>
        /// Scrive un vettore di testi (anche null), ciascuno in un elemento XmlEleString.
        /// </summary>
        public static void XmlArrayStringSalva(XmlWriter wrt, string ns_uri, string[] v)
        {
            wrt.WriteStartElement("XmlArrayString", ns_uri);
            wrt.WriteAttributeString("versione", ns_uri, "1.0");
            wrt.WriteAttributeString("n", ns_uri, XmlConvert.ToString(v == null ? -1 : v.Length));
            if (v != null)
            {
                foreach (string t in v)
                    XmlEleStringSalva(wrt, ns_uri, t);
            }
            wrt.WriteEndElement();
        }

        /// <summary>
        /// Legge un vettore di testi scritto da XmlArrayStringSalva.
        /// </summary>
        public static string[] XmlArrayStringLeggi(XmlReader rdr, string ns_uri)
        {
            int n = XmlArrayLeggiNumero(rdr, "XmlArrayString");
            int depth = rdr.Depth;
            if (n < 0 || rdr.IsEmptyElement)
            {
                rdr.Read();
                return n < 0 ? null : new string[0];
            }
            string[] v = new string[n];
            rdr.Read();
            for (int i = 0; i < n; i++)
            {
                while (rdr.NodeType != XmlNodeType.Element)
                    rdr.Read();
                v[i] = XmlEleStringLeggi(rdr, ns_uri);
            }
            XmlEsciDaElemento(rdr, depth);
            return v;
        }

        /// <summary>
        /// Scrive un intero come contenuto di un elemento.
        /// </summary>
        public static void XmlEleIntegerSalva(XmlWriter wrt, string ns_uri, int i)
        {
            wrt.WriteStartElement("XmlEleInteger", ns_uri);
            wrt.WriteAttributeString("versione", ns_uri, "1.0");
            wrt.WriteString(XmlConvert.ToString(i));
            wrt.WriteEndElement();
        }

        /// <summary>
        /// Legge un intero scritto da XmlEleIntegerSalva.
        /// </summary>
        public static int XmlEleIntegerLeggi(XmlReader rdr, string ns_uri)
        {
            if (rdr.NodeType != XmlNodeType.Element || rdr.LocalName != "XmlEleInteger")
                throw new ErrXmlConvNomeElementoException("XmlEleInteger", rdr.LocalName);
            if (!rdr.MoveToFirstAttribute() || rdr.LocalName != "versione")
                throw new ErrXmlConvAttributoMancanteException("XmlEleInteger", "versione");
            if (rdr.Value != "1.0")
                throw new ErrXmlConvVersioneException("XmlEleInteger", rdr.Value);
            rdr.MoveToElement();
            return XmlConvert.ToInt32(rdr.ReadElementContentAsString());
        }

        // Controlla nome e versione di un vettore e ne legge il numero di elementi, lasciando il
        // lettore sull'elemento.
        private static int XmlArrayLeggiNumero(XmlReader rdr, string nome)
        {
            if (rdr.NodeType != XmlNodeType.Element || rdr.LocalName != nome)
                throw new ErrXmlConvNomeElementoException(nome, rdr.LocalName);
            if (!rdr.MoveToFirstAttribute() || rdr.LocalName != "versione")
                throw new ErrXmlConvAttributoMancanteException(nome, "versione");
            if (rdr.Value != "1.0")
                throw new ErrXmlConvVersioneException(nome, rdr.Value);
            if (!rdr.MoveToNextAttribute() || rdr.LocalName != "n")
                throw new ErrXmlConvAttributoMancanteException(nome, "n");
            int n = XmlConvert.ToInt32(rdr.Value);
            rdr.MoveToElement();
            return n;
        }

        /// <summary>
        /// Scrive un testo come contenuto di un elemento.
        /// </summary>
        public static void XmlEleStringSalva(XmlWriter wrt, string ns_uri, string s)
        {
            wrt.WriteStartElement("XmlEleString", ns_uri);
            wrt.WriteAttributeString("versione", ns_uri, "1.0");
            wrt.WriteString(s ?? string.Empty);
            wrt.WriteEndElement();
        }

        /// <summary>
        /// Legge un testo scritto da XmlEleStringSalva.
        /// </summary>
        public static string XmlEleStringLeggi(XmlReader rdr, string ns_uri)
        {
            if (rdr.NodeType != XmlNodeType.Element || rdr.LocalName != "XmlEleString")
                throw new ErrXmlConvNomeElementoException("XmlEleString", rdr.LocalName);
            if (!rdr.MoveToFirstAttribute() || rdr.LocalName != "versione")
                throw new ErrXmlConvAttributoMancanteException("XmlEleString", "versione");
            if (rdr.Value != "1.0")
                throw new ErrXmlConvVersioneException("XmlEleString", rdr.Value);
            rdr.MoveToElement();
            return rdr.ReadElementContentAsString();
        }

        // ********************************************************************
        // File
        // ********************************************************************

        /// <summary>
        /// Apre in lettura il file nf e posiziona il lettore sul primo elemento di nome ne (con
        /// prefisso ns_pre, se dato); se non lo trova il lettore resta a fine file (EOF).
        /// </summary>
        public static XmlTextReader XmlFileApriCerca(string nf, string ne, string ns_pre)
        {
            XmlTextReader rdr = new XmlTextReader(nf);
            while (rdr.Read())
            {
                if (rdr.NodeType == XmlNodeType.Element && rdr.LocalName == ne && PrefissoAdatto(rdr.Prefix, rdr.NamespaceURI, rdr.LookupNamespace(ns_pre ?? string.Empty), ns_pre))
                    return rdr;
            }
            return rdr;
        }

        /// <summary>
        /// Legge l'oggetto o dal file nf, il cui primo elemento è quello dell'oggetto.
        /// </summary>
        public static void XmlFileApriOggetto<T>(string nf, T o) where T : IXmlConvertibile
        {
            using (XmlTextReader rdr = new XmlTextReader(nf))
            {
                rdr.MoveToContent();
                o.ConvertiDaXml(rdr, string.Empty);
            }
        }

        /// <summary>
        /// Crea il file nf (UTF-8, con rientri) e ne scrive la dichiarazione XML.
        /// </summary>
        public static XmlTextWriter XmlFileSalvaApri(string nf)
        {
            XmlTextWriter wrt = new XmlTextWriter(nf, Encoding.UTF8);
            wrt.Formatting = Formatting.Indented;
            wrt.Indentation = 2;
            wrt.QuoteChar = '"';
            wrt.Namespaces = true;
            wrt.WriteStartDocument();
            return wrt;
        }

        /// <summary>
        /// Chiude gli elementi rimasti aperti e il file aperto da XmlFileSalvaApri.
        /// </summary>
        public static void XmlFileSalvaChiudi(XmlTextWriter wrt)
        {
            wrt.WriteEndDocument();
            wrt.Flush();
            wrt.Close();
        }

        /// <summary>
        /// Sostituisce nel file nf, con l'oggetto o, gli elementi di nome ne (prefisso ns_pre)
        /// alla profondità liv (0 per la radice), fino a nmax (0 per tutti). Restituisce il
        /// numero di elementi sostituiti; il file è riscritto solo se ce ne sono.
        /// </summary>
        public static int XmlEleSostituisci<T>(string nf, string ne, string ns_pre, int liv, T o, string ns_uri, int nmax) where T : IXmlConvertibile
        {
            XmlDocument doc = new XmlDocument();
            doc.Load(nf);
            List<XmlElement> lst = new List<XmlElement>();
            CercaElementi(doc.DocumentElement, 0, ne, ns_pre, liv, lst);
            int n = 0;
            foreach (XmlElement e in lst)
            {
                if (nmax > 0 && n >= nmax)
                    break;
                XPathNavigator nav = e.CreateNavigator();
                using (XmlWriter wrt = nav.InsertBefore())
                {
                    o.ConvertiInXml(wrt, ns_uri);
                }
                e.ParentNode.RemoveChild(e);
                n++;
            }
            if (n > 0)
                SalvaDocumento(doc, nf);
            return n;
        }

        /// <summary>
        /// Aggiunge l'oggetto o, come ultimo figlio, agli elementi di nome nrad (prefisso
        /// ns_pre) alla profondità liv (0 per la radice) del file nf, fino a nmax (0 per tutti).
        /// Restituisce il numero di elementi a cui l'oggetto è stato aggiunto.
        /// </summary>
        public static int XmlEleAggiungi<T>(string nf, string nrad, string ns_pre, int liv, T o, string ns_uri, int nmax) where T : IXmlConvertibile
        {
            XmlDocument doc = new XmlDocument();
            doc.Load(nf);
            List<XmlElement> lst = new List<XmlElement>();
            CercaElementi(doc.DocumentElement, 0, nrad, ns_pre, liv, lst);
            int n = 0;
            foreach (XmlElement e in lst)
            {
                if (nmax > 0 && n >= nmax)
                    break;
                XPathNavigator nav = e.CreateNavigator();
                using (XmlWriter wrt = nav.AppendChild())
                {
                    o.ConvertiInXml(wrt, ns_uri);
                }
                n++;
            }
            if (n > 0)
                SalvaDocumento(doc, nf);
            return n;
        }

        // Raccoglie, in ordine di documento, gli elementi di nome ne alla profondità liv
        private static void CercaElementi(XmlElement e, int d, string ne, string ns_pre, int liv, List<XmlElement> lst)
        {
            if (e == null)
                return;
            if (d == liv)
            {
                if (e.LocalName == ne && PrefissoAdatto(e.Prefix, e.NamespaceURI, string.IsNullOrEmpty(ns_pre) ? null : e.GetNamespaceOfPrefix(ns_pre), ns_pre))
                    lst.Add(e);
                return;
            }
            foreach (XmlNode nd in e.ChildNodes)
            {
                if (nd is XmlElement)
                    CercaElementi((XmlElement)nd, d + 1, ne, ns_pre, liv, lst);
            }
        }

        // Un prefisso vuoto accetta qualunque elemento; altrimenti l'elemento deve avere quel
        // prefisso o stare nello spazio di nomi che il prefisso indica in quel punto
        private static bool PrefissoAdatto(string pre, string ns, string ns_del_pre, string ns_pre)
        {
            if (string.IsNullOrEmpty(ns_pre) || pre == ns_pre)
                return true;
            return !string.IsNullOrEmpty(ns_del_pre) && ns == ns_del_pre;
        }

        private static void SalvaDocumento(XmlDocument doc, string nf)
        {
            XmlWriterSettings xws = new XmlWriterSettings();
            xws.Encoding = Encoding.UTF8;
            xws.Indent = true;
            xws.IndentChars = "  ";
            using (XmlWriter wrt = XmlWriter.Create(nf, xws))
            {
                doc.Save(wrt);
            }
        }
    }
}
