using System;
using System.Xml;

namespace MideVan
{
    /// <summary>
    /// Collezione di stili di paragrafo, tabella e immagine per relazioni.
    /// È un insieme di nomi di stile; le variabili di stile dell'editor possono
    /// riferirsi a uno qualsiasi di essi.
    /// I nomi non possono cominciare con il carattere $;
    /// questo carattere serve per riferirsi a stili anonimi.
    /// I nomi non case-sensitive.
    /// </summary>
    public sealed class RelInsStili : ICloneable, IXmlConvertibile
    {
        /// <summary>
        /// Each vector is kept sorted by style name, because every lookup, insert and delete relies
        /// on RicercaBinaria; adding to a vector any other way than through the Inserisci methods
        /// would break the searches.
        /// </summary>
        private SDaTVector<RelStilePar> m_sti_par;
        private SDaTVector<RelStileTab> m_sti_tab;
        private SDaTVector<RelStileImg> m_sti_img;

        // ********************************************************************
        // Costruzione
        // ********************************************************************

        /// <summary>
        /// Inizializza la collezione vuota.
        /// </summary>
        public RelInsStili()
        {
            m_sti_par = new SDaTVector<RelStilePar>();
            m_sti_tab = new SDaTVector<RelStileTab>();
            m_sti_img = new SDaTVector<RelStileImg>();
        }


        // ********************************************************************
        // Proprietà
        // ********************************************************************

        /// <summary>
        /// Restituisce lo stile contraddistinto dal nome dato (case-insensitive)
        /// o null se non ci sono stili con quel nome.
        /// </summary>
        [System.Runtime.CompilerServices.IndexerName("StiPar")]
        public RelStilePar this[string nid]
        {
            get
            {
                int n;
                // The name is wrapped in a comparer so it can be matched against stored styles
                // without building a whole style object.
                n = m_sti_par.RicercaBinaria(new RelStilePar.ConfrontaPerNomeStringa(nid));
                if (n < 0)
                {
                    return null;
                }
                // RicercaBinaria returns the index when the name is found and a negative value
                // when it is not, so only n >= 0 reaches this line.
                return m_sti_par[n];
            }
        }

        /// <summary>
        /// Restituisce l'i-esimo stile, secondo l'ordine lessicografico.
        /// </summary>
        [System.Runtime.CompilerServices.IndexerName("StiPar")]
        public RelStilePar this[int i]
        {
            get
            {
                // Out-of-range indexes, whether negative or at or past Numero, return null instead
                // of throwing, so callers must check the result.
                if ((i < 0) | (i >= m_sti_par.Numero))
                {
                    return null;
                }
                return m_sti_par[i];
            }
        }

        /// <summary>
        /// Restituisce il numero di stili di paragrafo presenti nella collezione.
        /// </summary>
        public int StiParNumero
        {
            get
            {
                return m_sti_par.Numero;
            }
        }

        /// <summary>
        /// Restituisce lo stile di tabella identificato dal nome (case-insensitive).
        /// Se non ci sono stili corrispondenti al nome, restituisce null.
        /// </summary>
        public RelStileTab StiTab(string nid)
        {
            int n;
            n = m_sti_tab.RicercaBinaria(new RelStileTab.ConfrontaPerNomeStringa(nid));
            if (n < 0)
            {
                return null;
            }
            return m_sti_tab[n];
        }

        /// <summary>
        /// Restituisce l'i-esimo stile di tabella, secondo
        /// l'ordine lessicografico.
        /// </summary>
        public RelStileTab StiTab(int i)
        {
            if ((i < 0) | (i >= m_sti_tab.Numero))
            {
                return null;
            }
            return m_sti_tab[i];
        }

        /// <summary>
        /// Restituisce il numero di stili di tabella
        /// presenti nella collezione.
        /// </summary>
        public int StiTabNumero
        {
            get
            {
                return m_sti_tab.Numero;
            }
        }

        /// <summary>
        /// Restituisce lo stile di immagine contraddistinto dal nome dato (case-insensitive)
        /// o null se non ci sono stili con quel nome.
        /// </summary>
        public RelStileImg StiImg(string nid)
        {
            int n;
            n = m_sti_img.RicercaBinaria(new RelStileImg.ConfrontaPerNomeStringa(nid));
            if (n < 0)
            {
                return null;
            }
            return m_sti_img[n];
        }

        /// <summary>
        /// Restituisce l'i-esimo stile di immagine, secondo l'ordine lessicografico.
        /// </summary>
        public RelStileImg StiImg(int i)
        {
            if ((i < 0) | (i >= m_sti_img.Numero))
            {
                return null;
            }
            return m_sti_img[i];
        }

        /// <summary>
        /// Restituisce il numero di stili di immagine presenti nella collezione.
        /// </summary>
        public int StiImgNumero
        {
            get
            {
                return m_sti_img.Numero;
            }
        }


        // ********************************************************************
        // Metodi
        // ********************************************************************

        /// <summary>
        /// Restituisce vero se è presente, tra gli stili di paragrafo,
        /// uno che ha un dato nome e falso altrimenti.
        /// </summary>
        public bool StiParEsiste(string nid)
        {
            int n;
            n = m_sti_par.RicercaBinaria(new RelStilePar.ConfrontaPerNomeStringa(nid));
            if (n < 0)
            {
                return false;
            }
            return true;
        }

        /// <summary>
        /// Inserisce lo stile S tra gli stili di paragrafo.
        /// Restituisce vero se l'operazione è andata a buon fine e falso
        /// se già c'è uno stile con nome identico a quello di S.
        /// </summary>
        public bool StiParInserisci(RelStilePar s)
        {
            int n;
            // The style itself is the search key here, so it is compared by its own name just as
            // the name comparer does.
            n = m_sti_par.RicercaBinaria(s);
            if (n >= 0)
            {
                return false;
            }
            // A negative result is the bitwise complement of the insertion point. For example, -3
            // becomes 2, which keeps the vector in order after the insert.
            n = ~n;
            m_sti_par.Inserisci(s, n);
            return true;
        }

        /// <summary>
        /// Elimina lo stile identificato dal nome dato (case-insensitive).
        /// Restituisce falso solo se non esiste alcuno stile con quel nome.
        /// </summary>
        public bool StiParElimina(string nid)
        {
            int n;
            n = m_sti_par.RicercaBinaria(new RelStilePar.ConfrontaPerNomeStringa(nid));
            if (n < 0)
            {
                return false;
            }
            m_sti_par.Elimina(n);
            return true;
        }

        /// <summary>
        /// Cambia il nome dello stile contraddistinto dal nome dato (case-insensitive)
        /// o restituisce falso se non ci sono stili con tale nome oppure se già 
        /// c'è uno stile identificato dal nuovo nome.
        /// </summary>
        public bool StiParRinomina(string nid, string nome)
        {
            int n;
            RelStilePar st;
            // The new name is checked before the old entry is removed. If the new name is taken,
            // the method returns false and the collection is left untouched.
            if (StiParEsiste(nome))
            {
                return false;
            }
            n = m_sti_par.RicercaBinaria(new RelStilePar.ConfrontaPerNomeStringa(nid));
            if (n < 0)
            {
                return false;
            }
            st = m_sti_par[n];
            // The style is taken out before it is renamed, because changing its name in place
            // would break the sort order the binary search needs.
            m_sti_par.Elimina(n);
            // If the new name is the same as the old one apart from case, StiParEsiste has already
            // returned true, so that rename is refused.
            st.Nome = nome;
            // The re-insert puts the style at the position its new name calls for; it cannot hit a
            // duplicate because of the check above.
            return StiParInserisci(st);
        }


        /// <summary>
        /// Restituisce vero se è presente, tra gli stili di tabella,
        /// uno che ha un dato nome.
        /// </summary>
        public bool StiTabEsiste(string nid)
        {
            int n;
            n = m_sti_tab.RicercaBinaria(new RelStileTab.ConfrontaPerNomeStringa(nid));
            if (n < 0)
            {
                return false;
            }
            return true;
        }

        /// <summary>
        /// Inserisce lo stile S tra gli stili di tabella.
        /// Restituisce vero se l'operazione è andata a buon fine e falso
        /// se già c'è uno stile con il nome indicato.
        /// </summary>
        public bool StiTabInserisci(RelStileTab s)
        {
            int n;
            n = m_sti_tab.RicercaBinaria(s);
            if (n >= 0)
            {
                return false;
            }
            n = ~n;
            m_sti_tab.Inserisci(s, n);
            return true;
        }

        /// <summary>
        /// Elimina lo stile identificato dal nome dato (case-insensitive).
        /// Restituisce falso solo se non esiste alcuno stile con quel nome.
        /// </summary>
        public bool StiTabElimina(string nid)
        {
            int n;
            n = m_sti_tab.RicercaBinaria(new RelStileTab.ConfrontaPerNomeStringa(nid));
            if (n < 0)
            {
                return false;
            }
            m_sti_tab.Elimina(n);
            return true;
        }

        /// <summary>
        /// Cambia il nome dello stile contraddistinto dal nome dato (case-insensitive)
        /// o restituisce falso se non ci sono stili con tale nome.
        /// </summary>
        public bool StiTabRinomina(string nid, string nome)
        {
            int n;
            RelStileTab st;
            // Same order as StiParRinomina: a name clash is found first, so a refused rename never
            // removes the existing style.
            if (StiTabEsiste(nome))
            {
                return false;
            }
            n = m_sti_tab.RicercaBinaria(new RelStileTab.ConfrontaPerNomeStringa(nid));
            if (n < 0)
            {
                return false;
            }
            st = m_sti_tab[n];
            m_sti_tab.Elimina(n);
            st.Nome = nome;
            return StiTabInserisci(st);
        }


        /// <summary>
        /// Restituisce vero se è presente, tra gli stili di immagine,
        /// uno che ha un dato nome e falso altrimenti.
        /// </summary>
        public bool StiImgEsiste(string nid)
        {
            int n;
            n = m_sti_img.RicercaBinaria(new RelStileImg.ConfrontaPerNomeStringa(nid));
            if (n < 0)
            {
                return false;
            }
            return true;
        }

        /// <summary>
        /// Inserisce lo stile S tra gli stili di immagine.
        /// Restituisce vero se l'operazione è andata a buon fine e falso
        /// se già c'è uno stile con nome identico a quello di S.
        /// </summary>
        public bool StiImgInserisci(RelStileImg s)
        {
            int n;
            n = m_sti_img.RicercaBinaria(s);
            if (n >= 0)
            {
                return false;
            }
            n = ~n;
            m_sti_img.Inserisci(s, n);
            return true;
        }

        /// <summary>
        /// Elimina lo stile identificato dal nome dato (case-insensitive).
        /// Restituisce falso solo se non esiste alcuno stile con quel nome.
        /// </summary>
        public bool StiImgElimina(string nid)
        {
            int n;
            n = m_sti_img.RicercaBinaria(new RelStileImg.ConfrontaPerNomeStringa(nid));
            if (n < 0)
            {
                return false;
            }
            m_sti_img.Elimina(n);
            return true;
        }

        /// <summary>
        /// Cambia il nome dello stile contraddistinto dal nome dato (case-insensitive)
        /// o restituisce falso se non ci sono stili con tale nome oppure se già 
        /// c'è uno stile identificato dal nuovo nome.
        /// </summary>
        public bool StiImgRinomina(string nid, string nome)
        {
            int n;
            RelStileImg st;
            // Same order as StiParRinomina: a name clash is found first, so a refused rename never
            // removes the existing style.
            if (StiImgEsiste(nome))
            {
                return false;
            }
            n = m_sti_img.RicercaBinaria(new RelStileImg.ConfrontaPerNomeStringa(nid));
            if (n < 0)
            {
                return false;
            }
            st = m_sti_img[n];
            m_sti_img.Elimina(n);
            st.Nome = nome;
            return StiImgInserisci(st);
        }


        // ********************************************************************
        // ICloneable
        // ********************************************************************

        object ICloneable.Clone()
        {
            return Clone();
        }

        public RelInsStili Clone()
        {
            RelInsStili dest;
            int i;
            // MemberwiseClone would share the three vectors with the source, so each one is
            // replaced below by a new vector of the same length.
            dest = (RelInsStili)MemberwiseClone();
            dest.m_sti_par = new SDaTVector<RelStilePar>(m_sti_par.Numero);
            for (i = 0; i <= m_sti_par.Numero - 1; i++)
            {
                // The clones are copied slot by slot in the source's order, so the destination
                // stays sorted without calling the Inserisci methods.
                dest.m_sti_par[i] = m_sti_par[i].Clone();
            }
            dest.m_sti_tab = new SDaTVector<RelStileTab>(m_sti_tab.Numero);
            for (i = 0; i <= m_sti_tab.Numero - 1; i++)
            {
                dest.m_sti_tab[i] = m_sti_tab[i].Clone();
            }
            dest.m_sti_img = new SDaTVector<RelStileImg>(m_sti_img.Numero);
            for (i = 0; i <= m_sti_img.Numero - 1; i++)
            {
                dest.m_sti_img[i] = m_sti_img[i].Clone();
            }
            return dest;
        }


        // ********************************************************************
        // Object
        // ********************************************************************

        public override bool Equals(object obj)
        {
            RelInsStili cfr;
            int i;

            if (obj == null)
            {
                return false;
            }

            if (!(obj is RelInsStili))
            {
                return false;
            }
            cfr = (RelInsStili)obj;
            // The lengths are compared first, so the loops below can index both collections by the
            // same i.
            if (m_sti_par.Numero != cfr.m_sti_par.Numero ||
                m_sti_tab.Numero != cfr.m_sti_tab.Numero ||
                m_sti_img.Numero != cfr.m_sti_img.Numero)
            {
                return false;
            }
            for (i = 0; i <= m_sti_par.Numero - 1; i++)
            {
                // Both vectors are sorted by name, so matching positions hold the styles that
                // should be equal; object.Equals also handles null slots.
                if (!object.Equals(m_sti_par[i], cfr.m_sti_par[i]))
                {
                    return false;
                }
            }
            for (i = 0; i <= m_sti_tab.Numero - 1; i++)
            {
                if (!object.Equals(m_sti_tab[i], cfr.m_sti_tab[i]))
                {
                    return false;
                }
            }
            for (i = 0; i <= m_sti_img.Numero - 1; i++)
            {
                if (!object.Equals(m_sti_img[i], cfr.m_sti_img[i]))
                {
                    return false;
                }
            }

            return true;
        }


        // ********************************************************************
        // Operatori
        // ********************************************************************

        public static bool operator ==(RelInsStili a, RelInsStili b)
        {
            // A null left operand is equal only to a null b, so null == null is
            // true for this type.
            if ((object)a == null)
            {
                return (object)b == null;
            }
            return a.Equals(b);
        }

        public static bool operator !=(RelInsStili a, RelInsStili b)
        {
            return !(a == b);
        }


        // ********************************************************************
        // IXmlConvertibile
        // ********************************************************************

        public void ConvertiInXml(XmlWriter wrt, string ns_uri)
        {
            wrt.WriteStartElement("RelInsStili", ns_uri);
            wrt.WriteAttributeString("versione", ns_uri, "1.0");
            // The three lists are written in a fixed order (paragraph, table, image), and
            // ConvertiDaXml reads them back in that same order.
            XmlConv.XmlTCollectionSalva(wrt, ns_uri, m_sti_par);
            XmlConv.XmlTCollectionSalva(wrt, ns_uri, m_sti_tab);
            XmlConv.XmlTCollectionSalva(wrt, ns_uri, m_sti_img);
            wrt.WriteEndElement();
        }

        public void ConvertiDaXml(XmlReader rdr, string ns_uri)
        {
            int depth;

            // Controlla che il tag dell'elemento sia quello giusto
            if (rdr.NodeType != XmlNodeType.Element || rdr.LocalName != "RelInsStili")
            {
                throw new ErrXmlConvNomeElementoException("RelInsStili", rdr.LocalName);
            }

            // Controlla la versione del tracciato XML
            if (!rdr.MoveToFirstAttribute() || rdr.LocalName != "versione")
            {
                throw new ErrXmlConvAttributoMancanteException("RelInsStili", "versione");
            }
            if (rdr.Value != "1.0")
            {
                throw new ErrXmlConvVersioneException("RelInsStili", rdr.Value);
            }

            // Cerca il primo elemento figlio di questo (potrebbe anche non ce ne sono)
            rdr.MoveToElement();
            depth = rdr.Depth;
            rdr.Read();
            // A depth at or below the starting one means the reader has already left the element,
            // either because it was empty or had no children.
            if (rdr.Depth <= depth)
            {
                return;  // Non ci sono elementi figli
            }

            // Salta gli elementi che trova per i quali non c'è interpretazione
            while (rdr.NodeType != XmlNodeType.Element)
            {
                rdr.Read();
                if (rdr.Depth <= depth)
                {
                    return;
                }
            }

            // Legge la lista degli stili di paragrafo
            m_sti_par.Svuota();
            // The lists are read by position, not by name: the first child element is always taken
            // as paragraph styles.
            XmlConv.XmlTCollectionLeggi(rdr, ns_uri, m_sti_par);

            // Salta gli elementi che trova per i quali non c'è interpretazione
            while (rdr.NodeType != XmlNodeType.Element)
            {
                rdr.Read();
                if (rdr.Depth <= depth)
                {
                    return;
                }
            }

            // Legge la lista degli stili di tabella
            m_sti_tab.Svuota();
            // The second child element is taken as the table styles.
            XmlConv.XmlTCollectionLeggi(rdr, ns_uri, m_sti_tab);

            // Salta gli elementi che trova per i quali non c'è interpretazione
            while (rdr.NodeType != XmlNodeType.Element)
            {
                rdr.Read();
                if (rdr.Depth <= depth)
                {
                    return;
                }
            }

            // Legge la lista degli stili di immagine
            m_sti_img.Svuota();
            // The third child element is taken as the image styles.
            XmlConv.XmlTCollectionLeggi(rdr, ns_uri, m_sti_img);

            // Si posiziona fuori dall'elemento corrente
            XmlConv.XmlEsciDaElemento(rdr, depth);
        }

    }

}
