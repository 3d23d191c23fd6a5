using System;
using System.Xml;

namespace MideVan
{

    /// <summary>
    /// Descrive i contenuti di una relazione.
    /// Una relazione è composta da una copertina, una lista di elementi
    /// di contenuto (che includono gli stili e le intestazioni / piè di pagina)
    /// e una lista di opzioni che riguardano il flusso di lavoro:
    /// l'inserimento in relazione in modalità Relazione / OpenOffice.org.
    /// </summary>
    public sealed class RelRelazione : IRelInsElementi, ICloneable, IXmlConvertibile
    {
        /// <summary>
        /// All five parts are created in the constructor and are never null unless Copertina is set
        /// to null.
        /// </summary>
        private RelCopertina m_cop;
        private RelEInsElementi m_ele;
        private RelInsStili m_sti;
        private RelOpzRelazione m_opr;
        private RelOpzScrittore m_ops;

        // ********************************************************************
        // Costruzione
        // ********************************************************************

        /// <summary>
        /// Inizializza con una relazione vuota.
        /// </summary>
        public RelRelazione()
        {
            m_cop = new RelCopertina();
            m_ele = new RelEInsElementi();
            m_sti = new RelInsStili();
            m_opr = new RelOpzRelazione();
            m_ops = new RelOpzScrittore();
        }


        // ********************************************************************
        // Proprietà
        // ********************************************************************

        /// <summary>
        /// Restituisce la copertina.
        /// </summary>
        public RelCopertina Copertina
        {
            get
            {
                return m_cop;
            }
            set
            {
                m_cop = value;
            }
        }

        /// <summary>
        /// Restituisce la collezione degli stili nella relazione.
        /// </summary>
        public RelInsStili Stili
        {
            get
            {
                return m_sti;
            }
        }

        /// <summary>
        /// Restituisce l'oggetto contenente le opzioni di formattazione.
        /// </summary>
        public RelOpzRelazione OpzioniRelazione
        {
            get
            {
                return m_opr;
            }
        }

        /// <summary>
        /// Restituisce l'oggetto contenente le opzioni di base dello scrittore.
        /// </summary>
        public RelOpzScrittore OpzioniScrittore
        {
            get
            {
                return m_ops;
            }
        }


        /// <summary>
        /// Restituisce il numero di elementi di contenuto nella relazione.
        /// </summary>
        public int EleNumero
        {
            get
            {
                return m_ele.Numero;
            }
        }

        /// <summary>
        /// Esegue la relazione usando lo scrittore indicato.
        /// </summary>
        public void Esegui(IRelScrittore s)
        {
            // Styles are prepared before the body is opened, and the cover comes before any
            // element, so the writer receives the parts in this order.
            s.PreparaStili(m_sti, m_ops);
            s.ApriCorpo(m_ops);
            // An empty cover is never written.
            if (!m_cop.Vuota)
            {
                s.ScriviCopertina(m_cop, m_ops);
            }
            try
            {
                // If an element throws, the exception is passed on and ChiudiCorpo is never
                // called, so the body stays open.
                for (int n = 0; n <= m_ele.Numero - 1; n++)
                {
                    m_ele[n].Esegui(s, m_opr, m_ops);
                }
            }
            catch (Exception)
            {
                throw;
            }
            s.ChiudiCorpo(m_ops);
        }


        // ********************************************************************
        // Metodi
        // ********************************************************************

        /// <summary>
        /// Incorpora nella relazione la relazione indicata.
        /// Se copia è falso tutte le informazioni ed elementi di
        /// rel vengono copiati per riferimento (rimuovendoli nel
        /// rispettivo insieme di appartenenza, quindi anche copertina e
        /// opzioni relazione e scrittore).
        /// </summary>
        public void Incorpora(RelRelazione rel, int mlt, bool copia)
        {
            int i;
            RelEInsElementi rele;

            // Modifica il livello dei titoli degli elementi di
            // rel e li accoda a quelli in corrente
            if (copia)
            {
                // With copia the elements are cloned, and rel keeps its own set unchanged.
                rele = (RelEInsElementi)rel.m_ele.Clone();
                rele.OpzLivTitoli = RelEInsElementi.OpzioneLivTitoli.Modifica;
                // The shift mlt is added to whatever shift the set already has. For example, a
                // shift of 1 plus mlt = 2 gives 3.
                rele.ModLivTitoli = rele.ModLivTitoli + mlt;
                m_ele.Aggiungi(rele);
            }
            else
            {
                rel.m_ele.ModLivTitoli = rel.m_ele.ModLivTitoli + mlt;
                rel.m_ele.OpzLivTitoli = RelEInsElementi.OpzioneLivTitoli.Modifica;
                // The whole set of rel is added as one nested element, so its title shift applies
                // to all its contents together.
                m_ele.Aggiungi(rel.m_ele);
                // rel gets a new empty set so that the moved set is no longer reachable from two
                // reports.
                rel.m_ele = new RelEInsElementi();
            }

            // Aggiunge stili di paragrafo
            for (i = 0; i <= rel.m_sti.StiParNumero - 1; i++)
            {
                if (copia)
                {
                    // rel.m_sti[i] is the paragraph indexer, called StiPar.
                    m_sti.StiParInserisci(rel.m_sti[i].Clone());
                }
                else
                {
                    m_sti.StiParInserisci(rel.m_sti[i]);
                }
            }

            // Aggiunge stili di tabella
            for (i = 0; i <= rel.m_sti.StiTabNumero - 1; i++)
            {
                if (copia)
                {
                    m_sti.StiTabInserisci(rel.m_sti.StiTab(i).Clone());
                }
                else
                {
                    m_sti.StiTabInserisci(rel.m_sti.StiTab(i));
                }
            }

            // Aggiunge stili di immagine
            for (i = 0; i <= rel.m_sti.StiImgNumero - 1; i++)
            {
                if (copia)
                {
                    m_sti.StiImgInserisci(rel.m_sti.StiImg(i).Clone());
                }
                else
                {
                    m_sti.StiImgInserisci(rel.m_sti.StiImg(i));
                }
            }


            // se la copia è false ricrea gli insiemi di stili ed elementi,
            // che in questo caso sono ormai vuoti.
            if (!copia)
            {
                // Without copia the styles are shared by reference, so rel gets a fresh
                // collection. Styles left out as duplicates are dropped with it. The cover and
                // options of rel are neither moved nor merged.
                rel.m_sti = new RelInsStili();
            }
        }


        /// <summary>
        /// Aggiungi un elemento in coda alla relazione; dopo questa
        /// chiamata la proprietà dell'elemento dato passa allo oggetto relazione.
        /// </summary>
        public void Aggiungi(IRelElemento e)
        {
            // The element belongs to the report from now on, and the caller should not change it
            // afterwards.
            m_ele.Aggiungi(e);
        }

        /// <summary>
        /// Rimuove l'ultimo elemento inserito e la restituisce.
        /// </summary>
        public IRelElemento Rimuovi()
        {
            IRelElemento e;
            // An empty report gives index -1 here; how that behaves depends on the RelEInsElementi
            // indexer.
            e = m_ele[m_ele.Numero - 1];
            m_ele.Rimuovi();
            return e;
        }

        /// <summary>
        /// Restituisce il componente i-esimo dell'insieme di elementi di
        /// contenuto.
        /// </summary>
        public IRelElemento Leggi(int i)
        {
            return m_ele[i];
        }

        /// <summary>
        /// Elimina il componente i-esimo dell'insieme di elementi di contenuto.
        /// </summary>
        public void Elimina(int i)
        {
            m_ele.Elimina(i);
        }


        /// <summary>
        /// Imposta lo stile "ns" su tutti i paragrafi, muove e formattate diretta
        /// di tutti i paragrafi e su ogni cella di tabella contenuta in una 
        /// qualsiasi tabella già inserita.
        /// Usata per ripristinare in una nuova relazione gli stili dei paragrafi
        /// usati da quella meno recente.
        /// </summary>
        public void ParApplicaStile(string ns)
        {
            m_ele.ParApplicaStile(ns);
        }


        /// <summary>
        /// Imposta lo stile "ns" su ogni tabella dell'insieme degli elementi.
        /// Usata per ripristinare in una nuova relazione gli stili delle tabelle
        /// usati da quella meno recente.
        /// </summary>
        public void TabApplicaStile(string ns)
        {
            m_ele.TabApplicaStile(ns);
        }


        /// <summary>
        /// Imposta lo stile "ns" su ogni riferimento ad un immagine
        /// presente tra gli elementi.
        /// </summary>
        public void ImgApplicaStile(string ns)
        {
            m_ele.ImgApplicaStile(ns);
        }


        // ********************************************************************
        // ICloneable
        // ********************************************************************

        object ICloneable.Clone()
        {
            return Clone();
        }


        public RelRelazione Clone()
        {
            RelRelazione rel;
            // Every reference field is replaced below with its own clone, so the copy shares no
            // parts with the source.
            rel = (RelRelazione)MemberwiseClone();
            rel.m_cop = m_cop.Clone();
            rel.m_ele = m_ele.Clone();
            rel.m_sti = m_sti.Clone();
            rel.m_opr = m_opr.Clone();
            rel.m_ops = m_ops.Clone();
            return rel;
        }


        // ********************************************************************
        // Object
        // ********************************************************************

        public override bool Equals(object obj)
        {
            RelRelazione cfr;

            if (obj == null)
            {
                return false;
            }

            if (!(obj is RelRelazione))
            {
                return false;
            }
            cfr = (RelRelazione)obj;
            if (!object.Equals(m_cop, cfr.m_cop))
            {
                return false;
            }
            if (!object.Equals(m_ele, cfr.m_ele))
            {
                return false;
            }
            if (!object.Equals(m_sti, cfr.m_sti))
            {
                return false;
            }
            if (!object.Equals(m_opr, cfr.m_opr))
            {
                return false;
            }
            if (!object.Equals(m_ops, cfr.m_ops))
            {
                return false;
            }
            return true;
        }


        // ********************************************************************
        // Operatori
        // ********************************************************************

        public static bool operator ==(RelRelazione a, RelRelazione b)
        {
            // A null left operand gives true only when b is null as well.
            if ((object)a == null)
            {
                return (object)b == null;
            }
            return a.Equals(b);
        }

        public static bool operator !=(RelRelazione a, RelRelazione b)
        {
            return !(a == b);
        }


        // ********************************************************************
        // IXmlConvertibile
        // ********************************************************************

        public void ConvertiInXml(XmlWriter wrt, string ns_uri)
        {
            wrt.WriteStartElement("RelRelazione", ns_uri);
            wrt.WriteAttributeString("versione", ns_uri, "1.0");
            // The parts are written in a fixed order, and ConvertiDaXml reads them back by
            // position in that same order.
            m_cop.ConvertiInXml(wrt, ns_uri);
            m_ele.ConvertiInXml(wrt, ns_uri);
            m_sti.ConvertiInXml(wrt, ns_uri);
            m_opr.ConvertiInXml(wrt, ns_uri);
            m_ops.ConvertiInXml(wrt, ns_uri);
            wrt.WriteEndElement();
        }


        public void ConvertiDaXml(XmlReader rdr, string ns_uri)
        {
            int depth;
            // Controlla che il tag dell'elemento sia quello giusto
            if (rdr.NodeType != XmlNodeType.Element || rdr.LocalName != "RelRelazione")
            {
                throw new ErrXmlConvNomeElementoException("RelRelazione", rdr.LocalName);
            }

            // Controlla la versione del tracciato XML
            if (!rdr.MoveToFirstAttribute() || rdr.LocalName != "versione")
            {
                throw new ErrXmlConvAttributoMancanteException("RelRelazione", "versione");
            }
            if (rdr.Value != "1.0")
            {
                throw new ErrXmlConvVersioneException("RelRelazione", rdr.Value);
            }

            // Cerca il primo elemento figlio di questo (potrebbe anche non ce ne sono)
            rdr.MoveToElement();
            depth = rdr.Depth;
            rdr.Read();
            // An element with no children leaves every part as it was before the call.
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

            // The first child element is always given to the cover; its own ConvertiDaXml throws
            // if the tag name is not the expected one.
            m_cop.ConvertiDaXml(rdr, ns_uri);


            // Salta gli elementi che trova per i quali non c'è interpretazione
            while (rdr.NodeType != XmlNodeType.Element)
            {
                rdr.Read();
                if (rdr.Depth <= depth)
                {
                    return;
                }
            }

            m_ele.ConvertiDaXml(rdr, ns_uri);


            // Salta gli elementi che trova per i quali non c'è interpretazione
            while (rdr.NodeType != XmlNodeType.Element)
            {
                rdr.Read();
                if (rdr.Depth <= depth)
                {
                    return;
                }
            }

            m_sti.ConvertiDaXml(rdr, ns_uri);


            // Salta gli elementi che trova per i quali non c'è interpretazione
            while (rdr.NodeType != XmlNodeType.Element)
            {
                rdr.Read();
                if (rdr.Depth <= depth)
                {
                    return;
                }
            }

            m_opr.ConvertiDaXml(rdr, ns_uri);


            // Salta gli elementi che trova per i quali non c'è interpretazione
            while (rdr.NodeType != XmlNodeType.Element)
            {
                rdr.Read();
                if (rdr.Depth <= depth)
                {
                    return;
                }
            }

            m_ops.ConvertiDaXml(rdr, ns_uri);

            // Si posiziona fuori dall'elemento corrente
            XmlConv.XmlEsciDaElemento(rdr, depth);
        }
    }
}
