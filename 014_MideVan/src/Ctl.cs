namespace MideVan
{

    /// <summary>
    /// Classe estesa dei catalogi
    /// </summary>
    public sealed class Ctl
    {
        public static void Leggi(string nf, CtlCatalogo o)
        {
            // For reading, the namespace prefix is passed where CtlLeggiXml names it ns_pre. The
            // root element name is taken from CtlNomeEleXML of the concrete catalog.
            o.CtlLeggiXml(nf, MideVan.App.XmlNsPrefixOmnia);
        }
        public static void Scrivi(string nf, CtlCatalogo o)
        {
            // The root of a newly written file is always named "Catalogo" in the Omnia namespace,
            // with the Omnia prefix.
            o.CtlScriviXml(nf, "Catalogo", App.XmlNsPrefixOmnia, App.XmlNsURIOmnia);
        }
        public static void Sostituisci(string nf, CtlCatalogo o)
        {
            // This replaces the catalog element in an existing file, or creates the file with the
            // same "Catalogo" root as Scrivi.
            o.CtlSostituisciXml(nf, "Catalogo", App.XmlNsPrefixOmnia, App.XmlNsURIOmnia);
        }
    }


    /// <summary>
    /// Questa classe astratta raggruppa metodi e funzioni comuni ai cataloghi di primo livello
    /// delle impresa.
    /// </summary>
    [System.Serializable]
    public abstract class CtlCatalogo : System.ICloneable, IXmlConvertibile
    {
        /// <summary>
        /// Funzione che restituisce il nome dell'elemento Xml alla radice del documento.
        /// </summary>
        public abstract string CtlNomeEleXML { get; }

        /// <summary>
        /// Proprietà che restituisce il numero di catalogi custoditi.
        /// </summary>
        public abstract int CtlCatNumero { get; }

        /// <summary>
        /// Indicizzatore per accedere ai nomi di cataloghi in accesso in sola lettura.
        /// </summary>
        /// <param name="i">Indice numerico del catalogo</param>
        [System.Runtime.CompilerServices.IndexerName("CtlCatNome")]
        public abstract string this[int i] { get; }

        /// <summary>
        /// Funzione di accesso al valore di catalogo predefinito.
        /// </summary>
        /// <param name="i">Indice di catalogo</param>
        /// <returns>Valore del catalogo indicato</returns>
        public abstract int get_CtlCatPredefinito(int i);

        /// <summary>
        /// Funzione di impostazione al valore di catalogo predefinito.
        /// </summary>
        /// <param name="i">Indice di catalogo</param>
        /// <param name="Value">Valore da impostare nel catalogo indicato</param>
        public abstract void set_CtlCatPredefinito(int i, int Value);

        /// <summary>
        /// Ordina elementi di tutti i cataloghi per numero di scelte
        /// utilizzando crescenze in entrambi gli ordinamenti.
        /// </summary>
        public abstract void CtlOrdinaPerNumeroScelteCres();

        /// <summary>
        /// Ordina elementi di tutti i cataloghi per numero di scelte
        /// sfruttando decrescenza in entrambi gli ordinamenti.
        /// </summary>
        public abstract void CtlOrdinaPerNumeroScelteDecr();

        /// <summary>
        /// Ordina elementi di tutti i cataloghi per data di ultima scelta
        /// sfruttando crescenza in entrambi gli ordinamenti.
        /// </summary>
        public abstract void CtlOrdinaPerDataUltimaSceltaCres();

        /// <summary>
        /// Ordina elementi di tutti i cataloghi per data di ultima scelta
        /// sfruttando decrescenza in entrambi gli ordinamenti.
        /// </summary>
        public abstract void CtlOrdinaPerDataUltimaSceltaDecr();

        /// <summary>
        /// Funzione per la copia dell'oggetto corrente.
        /// </summary>
        public abstract CtlCatalogo Clone();

        /// <summary>
        /// Costruttore di istanza.
        /// </summary>
        public CtlCatalogo() { }

        /// <summary>
        /// Costruttore di istanza, come copia di altra istanza.
        /// </summary>
        /// <param name="m">Oggetto da copiare</param>
        public CtlCatalogo(CtlCatalogo m) { }

        /// <summary>
        /// Attiva la lettura da file di un oggetto che si avvale del formato Xml
        /// </summary>
        /// <param name="nf">Nome del file da cui estrarre l'oggetto</param>
        /// <param name="ns_pre">Eventuale prefisso per lo spazio di nomi utilizzato</param>
        public virtual void CtlLeggiXml(string nf, string ns_pre)
        {
            // apertura dello stream
            string ne = CtlNomeEleXML;
            // The reader comes back positioned on the element named ne, or at end of file when no
            // such element was found.
            System.Xml.XmlTextReader rdr = XmlConv.XmlFileApriCerca(nf, ne, ns_pre);

            // se la ricerca non ha avuto successo viene considerato errore fatale
            if (rdr.EOF)
            {
                // The stream is closed before the throw, so a missing element does not leave the
                // file open.
                rdr.Close();
                throw new ErrXmlConvElementoMancanteException(ne);
            }

            // se la ricerca ha avuto successo viene avviata l'estrazione dell'oggetto dal file
            try
            {
                // The reader must already be on the start element. ConvertiDaXml of the concrete
                // class checks the element name itself.
                ConvertiDaXml(rdr, ns_pre);
            }
            catch (System.Exception e)
            {
                // In caso di errore chiusura dello stream
                rdr.Close();
                // il problema continua a essere gestito
                throw;
            }

            // chiusura del file
            rdr.Close();
        }

        /// <summary>
        /// Attiva la scrittura in un file di testo di un oggetto che si avvale del formato Xml,
        /// facendone precedere la scrittura con un ramo di elementi che leghino l'elemento
        /// al prodotto che sviluppa l'idea.
        /// </summary>
        /// <param name="nf">Nome del file su cui scrivere</param>
        /// <param name="nrad">Nome del radicale dell'elemento radice del documento</param>
        /// <param name="ns_pre">Prefisso da assegnare allo spazio di nomi da utilizzare</param>
        /// <param name="ns_uri">URI dello spazio di nomi da utilizzare</param>
        public virtual void CtlScriviXml(string nf, string nrad, string ns_pre, string ns_uri)
        {
            // apertura dello stream
            System.Xml.XmlTextWriter xwt = XmlConv.XmlFileSalvaApri(nf);

            // scrittura dell'elemento
            xwt.WriteStartElement(ns_pre, nrad, ns_uri);
            // The version attribute is written before ConvertiInXml, because XmlWriter accepts
            // attributes only before the element has any content.
            xwt.WriteAttributeString("versione", ns_uri, "1.0");
            ConvertiInXml(xwt, ns_uri);
            // This closes the root element opened above. ConvertiInXml must leave the writer at
            // the same depth it found it, or this closes the wrong element.
            xwt.WriteEndElement();

            // chiusura dello stream
            XmlConv.XmlFileSalvaChiudi(xwt);
        }

        /// <summary>
        /// Attiva la scrittura in un file di testo di un oggetto che si avvale del formato Xml,
        /// facendone precedere la scrittura con un ramo di elementi che leghino l'elemento
        /// al prodotto che sviluppa l'idea.
        /// </summary>
        /// <param name="nf">Nome del file su cui scrivere</param>
        /// <param name="nrad">Nome del radicale dell'elemento radice del documento</param>
        /// <param name="ns_pre">Prefisso da assegnare allo spazio di nomi da utilizzare</param>
        /// <param name="ns_uri">URI dello spazio di nomi da utilizzare</param>
        public virtual void CtlSostituisciXml(string nf, string nrad, string ns_pre, string ns_uri)
        {
            // A missing file is written from scratch, with the root element and this catalog as
            // its only content.
            if (!System.IO.File.Exists(nf))
            {
                // Il file non esiste
                CtlScriviXml(nf, nrad, ns_pre, ns_uri);
            }
            else
            {
                // il file esiste già
                string ne = CtlNomeEleXML;
                // The result is compared with exactly 1. If no matching element is replaced, or
                // more than one, this catalog is added under the root instead.
                int ns = XmlConv.XmlEleSostituisci(nf, ne, ns_pre, 1, this, ns_uri, 1);
                if (ns != 1)
                {
                    // The element is appended under the root named nrad. If the existing file has
                    // a different root, the outcome depends on XmlEleAggiungi.
                    XmlConv.XmlEleAggiungi(nf, nrad, ns_pre, 0, this, ns_uri, 1);
                }
            }
        }

        /// <summary>
        /// Funzione per la copia dell'oggetto corrente.
        /// </summary>
        /// <returns>Copia identica dell'oggetto</returns>
        object System.ICloneable.Clone()
        {
            // This forwards to the abstract, strongly typed Clone, so every concrete catalog
            // decides how deep its copy goes.
            return Clone();
        }

        /// <summary>
        /// Funzione per il confronto fra oggetti corrente.
        /// </summary>
        /// <returns>
        /// TRUE se gli oggetti sono uguali, FALSE se non lo sono</returns>
        public override bool Equals(object obj)
        {

            // Analisi dell'argomento
            if (obj == null) return false;
            if (obj is CtlCatalogo == false) return false;

            return true;

        }

        /// <summary>
        /// Funzione per il confronto fra oggetti corrente.
        /// </summary>
        /// <returns>
        /// TRUE se gli oggetti sono uguali, FALSE se non lo sono</returns>
        public static bool operator ==(CtlCatalogo a, CtlCatalogo b)
        {
            // A null left operand equals only a null right operand.
            if ((object)a == null) return (object)b == null;
            return a.Equals(b);
        }

        /// <summary>
        /// Funzione per il confronto fra oggetti corrente.
        /// </summary>
        /// <returns>
        /// TRUE se gli oggetti sono diversi, FALSE se sono uguali</returns>
        public static bool operator !=(CtlCatalogo a, CtlCatalogo b)
        {
            // This is defined as the exact negation of ==, so it inherits its handling of null.
            return !(a == b);
        }

        /// <summary>
        /// Funzione che converte in Xml l'oggetto.
        /// </summary>
        /// <param name="wrt">Variabile di conversione</param>
        /// <param name="ns_uri">URI del prefisso di spazio dei nomi da associare alle cose di cantiere.</param>
        public virtual void ConvertiInXml(System.Xml.XmlWriter wrt, string ns_uri)
        {

            // Intestazione dell'elemento
            wrt.WriteStartElement("CtlCatalogo", ns_uri);
            // The version is written as an attribute in the ns_uri namespace. ConvertiDaXml
            // requires it to be the first attribute, with the value "1.0".
            wrt.WriteAttributeString("versione", ns_uri, "1.0");

            // Chiusura dell'elemento
            wrt.WriteEndElement();

        }

        /// <summary>
        /// Funzione che ricostruisce l'oggetto da un indicatore Xml.
        /// </summary>
        /// <param name="rdr">Abilitatore di lettura del documento</param>
        /// <param name="ns_uri">URI del prefisso di spazio dei nomi del programma</param>
        public virtual void ConvertiDaXml(System.Xml.XmlReader rdr, string ns_uri)
        {

            // Verifica della posizione, se non correttamente nel nodo
            if (rdr.NodeType != System.Xml.XmlNodeType.Element || rdr.LocalName != "CtlCatalogo")
                throw new ErrXmlConvNomeElementoException("CtlCatalogo", rdr.LocalName);

            // Controllo di esistenza di attributi utili, che però non si sfruttano
            if (!rdr.MoveToFirstAttribute() || rdr.LocalName != "versione")
                throw new ErrXmlConvAttributoMancanteException("CtlCatalogo", "versione");
            // Only the exact text "1.0" is accepted. Any other version, including "1", throws
            // rather than being read.
            if (rdr.Value != "1.0") throw new ErrXmlConvVersioneException("CtlCatalogo", rdr.Value);

            // Scansione interna di tutti gli altri elementi contenuti nell'elemento
            rdr.Skip();
            // queste cose qui non contengono al loro interno altri elementi

        }

        /// <summary>
        /// Funzione che assembla il nome di un eventuale elemento completo di prefisso
        /// dopo averlo eventualmente ricevuto.
        /// </summary>
        /// <param name="ns_prefix">Prefisso di spazio nomi</param>
        /// <returns>Nome del radicale dell'elemento XML</returns>
        public static string NomeElementoXml(string ns_prefix)
        {
            // In presenza di un prefisso lo aggiunge al nome base
            if (string.IsNullOrEmpty(ns_prefix)) return "CtlCatalogo";
            // For example, prefix "x" gives "x:CtlCatalogo", and a null or empty prefix gives just
            // "CtlCatalogo".
            return (ns_prefix + ":CtlCatalogo");
        }
    }


    /// <summary>
    /// Elemento base dei cataloghi delle imrepese.
    /// </summary>
    [System.Serializable]
    public abstract class CtlElemento : System.ICloneable
        , IXmlConvertibile
    {
        // costanti private utilizzate dall'interno degli oggetti
        private int m_ns;
        /// <summary>
        /// The date of the last pick. It is held in local time in memory and written in UTC.
        /// </summary>
        private System.DateTime m_ds;

        /// <summary>
        /// Funzione per la copia dell'oggetto corrente.
        /// </summary>
        /// <returns>Copia identica dell'oggetto</returns>
        public abstract CtlElemento Clone();

        /// <summary>
        /// Costruttore di istanza.
        /// </summary>
        public CtlElemento()
        {
            // A new element counts as never picked. Zero picks and DateTime.MinValue put it first
            // in ascending sorts and last in descending ones.
            m_ns = 0;
            // MinValue marks an element that has never been picked, since no real pick date can
            // come earlier.
            m_ds = System.DateTime.MinValue;
        }

        /// <summary>
        /// Costruttore di istanza, come copia di un elemento analogo.
        /// </summary>
        /// <param name="m">Oggetto da copiare</param>
        public CtlElemento(CtlElemento m)
        {
            // Both the counter and the date are copied, so a copy sorts exactly like the original.
            m_ns = m.m_ns;
            m_ds = m.m_ds;
        }

        /// <summary>
        /// Funzione di comparazione crescente utilizzata dagli ordinamenti per numero di scelte
        /// eseguiti a cascata a partire da CtlCatalogo.
        /// </summary>
        /// <param name="x">Primo elemento fra quelli paragonati</param>
        /// <param name="y">Secondo elemento fra quelli paragonati</param>
        /// <returns>-1 se x viene dopo y; +1 se x viene prima di y; 0 in caso di equivalenza
        ///  o lì dove non è applicabile</returns>
        protected internal static int ConfrontaPerNumeroScelteCres(
            CtlElemento x,
            CtlElemento y)
        {
            // Null entries always sort after non-null ones, both here and in the descending
            // comparer. Two nulls are equal.
            if ((object)x == null && (object)y == null) return 0;
            if ((object)x == null) return (1);
            if ((object)y == null) return (-1);
            // Ascending by number of picks. For example, counts 3, 0, 5 sort as 0, 3, 5.
            if (x.m_ns < y.m_ns) return (-1);
            if (x.m_ns > y.m_ns) return (1);
            return (0);
        }

        /// <summary>
        /// Funzione di comparazione decrescente utilizzata dagli ordinamenti per numero di scelte
        /// eseguiti a cascata a partire da CtlCatalogo.
        /// </summary>
        /// <param name="x">Primo elemento fra quelli paragonati</param>
        /// <param name="y">Secondo elemento fra quelli paragonati</param>
        /// <returns>-1 se x viene prima di y; +1 se x viene dopo di y; 0 in caso di equivalenza
        ///  o lì dove non è applicabile</returns>
        protected internal static int ConfrontaPerNumeroScelteDecr(
            CtlElemento x,
            CtlElemento y)
        {
            if ((object)x == null && (object)y == null) return 0;
            if ((object)x == null) return (1);
            if ((object)y == null) return (-1);
            // Only the sign of the count comparison is reversed, so 3, 0, 5 sort as 5, 3, 0, while
            // nulls stay at the end.
            if (x.m_ns < y.m_ns) return (1);
            if (x.m_ns > y.m_ns) return (-1);
            return (0);
        }

        /// <summary>
        /// Funzione di comparazione crescente utilizzata dagli ordinamenti per data di ultima scelta
        /// eseguiti a cascata a partire da CtlCatalogo.
        /// </summary>
        /// <param name="x">Primo elemento fra quelli paragonati</param>
        /// <param name="y">Secondo elemento fra quelli paragonati</param>
        /// <returns>-1 se x viene dopo y; +1 se x viene prima di y; 0 in caso di equivalenza
        ///  o lì dove non è applicabile</returns>
        protected internal static int ConfrontaPerDataUltimaSceltaCres(
            CtlElemento x,
            CtlElemento y)
        {
            if ((object)x == null && (object)y == null) return 0;
            if ((object)x == null) return (1);
            if ((object)y == null) return (-1);
            // This compares the raw values and ignores Kind. A UTC and a local value for the same
            // instant would compare as different, which is why ConvertiDaXml converts to local
            // time.
            if (System.DateTime.Compare(x.m_ds, y.m_ds) < 0) return (-1);
            if (System.DateTime.Compare(x.m_ds, y.m_ds) > 0) return (1);
            return (0);
        }

        /// <summary>
        /// Funzione di comparazione decrescente utilizzata dagli ordinamenti per data di ultima scelta
        /// eseguiti a cascata a partire da CtlCatalogo.
        /// </summary>
        /// <param name="x">Primo elemento fra quelli paragonati</param>
        /// <param name="y">Secondo elemento fra quelli paragonati</param>
        /// <returns>-1 se x viene prima di y; +1 se x viene dopo di y; 0 in caso di equivalenza
        ///  o lì dove non è applicabile</returns>
        protected internal static int ConfrontaPerDataUltimaSceltaDecr(
            CtlElemento x,
            CtlElemento y)
        {
            if ((object)x == null && (object)y == null) return 0;
            if ((object)x == null) return (1);
            if ((object)y == null) return (-1);
            // Most recent first. Never-picked elements with MinValue end up last, just before any
            // nulls.
            if (System.DateTime.Compare(x.m_ds, y.m_ds) < 0) return (1);
            if (System.DateTime.Compare(x.m_ds, y.m_ds) > 0) return (-1);
            return (0);
        }

        /// <summary>
        /// Numeri di volte di utilizzo di uno specifico elemento del catalogo.
        /// </summary>
        public int CtlNumeroScelte
        {
            get
            {
                return m_ns;
            }
            set
            {
                // No check is applied, so negative values are stored and sort before zero in
                // ascending order.
                m_ns = value;
            }
        }

        /// <summary>
        /// Data di utilizzo più recente del catalogo.
        /// </summary>
        public System.DateTime CtlDataUltimaScelta
        {
            get
            {
                return m_ds;
            }
            set
            {
                // The value is stored as given. Its Kind matters when it is written, because
                // serialization converts it to UTC.
                m_ds = value;
            }
        }

        /// <summary>
        /// Funzione per la copia dell'oggetto corrente.
        /// </summary>
        /// <returns>Copia identica dell'oggetto</returns>
        object System.ICloneable.Clone()
        {
            // This forwards to the abstract Clone, so concrete elements control the copy.
            return Clone();
        }

        /// <summary>
        /// Funzione per il confronto fra oggetti corrente.
        /// </summary>
        /// <returns>
        /// TRUE se gli oggetti sono uguali, FALSE se non lo sono</returns>
        public override bool Equals(object obj)
        {

            // Analisi dell'argomento
            if (obj == null) return false;
            if (obj is CtlElemento == false) return false;
            var ce = (CtlElemento)obj;
            // Two elements are equal only when the pick count and the last-pick date both match.
            // The date is compared by ticks, without regard to Kind.
            if (m_ns != ce.m_ns) return false;
            if (System.DateTime.Compare(m_ds, ce.m_ds) != 0) return false;
            return true;

        }

        /// <summary>
        /// Funzione per il confronto fra oggetti corrente.
        /// </summary>
        /// <returns>
        /// TRUE se gli oggetti sono uguali, FALSE se non lo sono</returns>
        public static bool operator ==(CtlElemento a, CtlElemento b)
        {
            // A null left operand equals only a null right operand.
            if ((object)a == null) return (object)b == null;
            return a.Equals(b);
        }

        /// <summary>
        /// Funzione per il confronto fra oggetti corrente.
        /// </summary>
        /// <returns>
        /// TRUE se gli oggetti sono diversi, FALSE se sono uguali</returns>
        public static bool operator !=(CtlElemento a, CtlElemento b)
        {
            return !(a == b);
        }

        /// <summary>
        /// Funzione che converte in Xml l'oggetto.
        /// </summary>
        /// <param name="wrt">Variabile di conversione</param>
        /// <param name="ns_uri">URI del prefisso di spazio dei nomi da associare alle cose di cantiere.</param>
        public virtual void ConvertiInXml(System.Xml.XmlWriter wrt, string ns_uri)
        {

            // Intestazione dell'elemento
            wrt.WriteStartElement("CtlElemento", ns_uri);


            // Atteouzione delle proprietà
            wrt.WriteAttributeString("versione", ns_uri, "1.0");
            // XmlConvert writes the count in invariant format, so the file reads back the same
            // under any regional settings.
            wrt.WriteAttributeString("ns", ns_uri, System.Xml.XmlConvert.ToString(m_ns));
            // The date is written in UTC, so a file moved between time zones reads back the same
            // instant. For example, 10:00 local at UTC+1 is stored as 09:00Z.
            wrt.WriteAttributeString("ds", ns_uri, System.Xml.XmlConvert.ToString(m_ds, System.Xml.XmlDateTimeSerializationMode.Utc));

            // Chiusura dell'elemento
            wrt.WriteEndElement();

        }

        /// <summary>
        /// Funzione che ricostruisce l'oggetto da un indicatore Xml.
        /// </summary>
        /// <param name="rdr">Abilitatore di lettura del documento</param>
        /// <param name="ns_uri">URI del prefisso di spazio dei nomi del programma</param>
        public virtual void ConvertiDaXml(System.Xml.XmlReader rdr, string ns_uri)
        {

            // Verifica della posizione, se non correttamente nel nodo
            if (rdr.NodeType != System.Xml.XmlNodeType.Element || rdr.LocalName != "CtlElemento")
                throw new ErrXmlConvNomeElementoException("CtlElemento", rdr.LocalName);

            // Controllo di esistenza di attributi utili, che però non si sfruttano
            if (!rdr.MoveToFirstAttribute() || rdr.LocalName != "versione")
                throw new ErrXmlConvAttributoMancanteException("CtlElemento", "versione");
            // The version must be the first attribute and exactly "1.0". The other attributes can
            // follow in any order.
            if (rdr.Value != "1.0") throw new ErrXmlConvVersioneException("CtlElemento", rdr.Value);

            // Scansione di tutti gli attributi
            while (rdr.MoveToNextAttribute())
            {
                string lname = rdr.LocalName;
                // Attributes that are not recognized are ignored. A missing ns or ds leaves the
                // value set before the call, normally 0 or MinValue.
                if (lname == "ns") m_ns = System.Xml.XmlConvert.ToInt32(rdr.Value);
                else if (lname == "ds")
                {
                    // The text is read as UTC and then converted to local time, the inverse of
                    // ConvertiInXml. For example, 09:00Z reads back as 10:00 at UTC+1.
                    m_ds = System.Xml.XmlConvert.ToDateTime(rdr.Value, System.Xml.XmlDateTimeSerializationMode.Utc);
                    m_ds = m_ds.ToLocalTime();
                }
            }

            // Scansione interna di tutti gli altri elementi contenuti nell'elemento
            rdr.Skip();
            // Questa cosa non contiene al suo interno altri elementi

        }

        /// <summary>
        /// Funzione che assembla il nome di un eventuale elemento completo di prefisso
        /// dopo averlo eventualmente ricevuto.
        /// </summary>
        /// <param name="ns_prefix">Prefisso di spazio nomi</param>
        /// <returns>Nome del radicale dell'elemento XML</returns>
        public static string NomeElementoXml(string ns_prefix)
        {
            // In presenza di un prefisso lo aggiunge al nome base
            if (string.IsNullOrEmpty(ns_prefix)) return "CtlElemento";
            // For example, prefix "x" gives "x:CtlElemento", and a null or empty prefix gives just
            // "CtlElemento".
            return (ns_prefix + ":CtlElemento");
        }
    }
}
