/*
 * Holds a paragraph as a style name plus one ordered RelInsInlinea of texts, inline images and
 * line breaks. Every Inserisci, Immagine and ACapo overload appends to that same collection; the
 * unit-of-measure overloads pass it to Rel helpers that build and append the text. Writing hands
 * the whole paragraph to the writer's ScriviParagrafo. Cloning, equality and the XML round trip
 * each combine the style name with the inline collection.
 */
using System;
using System.Xml;

namespace MideVan
{
    /// <summary>
    /// Paragrafo di testo: sequenza di testi, immagini in linea e a capo,
    /// con lo stile di paragrafo indicato per nome (vuoto: predefinito).
    /// </summary>
    public sealed class RelEParagrafo : IRelElemento, IRelInsInlinea
    {
        /// <summary>
        /// Never null: the constructor and the setter substitute String.Empty, so Equals and
        /// ConvertiInXml can compare and write it directly.
        /// </summary>
        private string m_sti;
        /// <summary>
        /// Clone replaces this reference with m_inl.Clone(), so a cloned paragraph does not hold
        /// the original's inline set.
        /// </summary>
        private RelInsInlinea m_inl;

        /// <summary>
        /// Crea un paragrafo vuoto, da accodare poi ad un insieme.
        /// </summary>
        public RelEParagrafo()
        {
            m_sti = String.Empty;
            m_inl = new RelInsInlinea();
        }

        /// <summary>
        /// Crea un paragrafo vuoto e lo accoda all'insieme dato.
        /// </summary>
        public RelEParagrafo(IRelInsElementi rl)
            : this()
        {
            // Appending runs after this() has created the inline set, so the container receives a
            // fully initialised paragraph; passing a RelELista here adds a list item.
            rl.Aggiungi(this);
        }

        /// <summary>
        /// Restituisce o imposta il nome dello stile di paragrafo.
        /// </summary>
        public string Stile
        {
            get { return m_sti; }
            // A null value becomes an empty name, which selects the default paragraph style.
            set { m_sti = value ?? String.Empty; }
        }

        /// <summary>
        /// Restituisce il numero di elementi in linea.
        /// </summary>
        public int NumeroInlinea
        {
            get { return m_inl.Numero; }
        }

        /// <summary>
        /// Plain text overloads: the styled variants wrap ct, pos or both in a new RelStileTes
        /// before appending.
        /// </summary>
        public void Inserisci(RelTesto t) { m_inl.Aggiungi(t); }
        public void Inserisci(string testo) { m_inl.Aggiungi(testo); }
        public void Inserisci(string testo, RelStileTes sti) { m_inl.Aggiungi(testo, sti); }
        public void Inserisci(string testo, RelStileTes.RelCarTipo ct) { m_inl.Aggiungi(testo, new RelStileTes(ct)); }
        public void Inserisci(string testo, RelStileTes.RelPosTesto pos) { m_inl.Aggiungi(testo, new RelStileTes(pos)); }
        public void Inserisci(string testo, RelStileTes.RelCarTipo ct, RelStileTes.RelPosTesto pos) { m_inl.Aggiungi(testo, new RelStileTes(ct, pos)); }

        /// <summary>
        /// Quantity overloads delegate to Rel.AggiungiTestoSimbolo, AggiungiTestoNumero or
        /// AggiungiTestoMisura with m_inl as the target, so the result lands at the end of this
        /// paragraph; an optional sti is forwarded unchanged.
        /// </summary>
        public void Inserisci(UMisGrandezza gr, UMisSistema sis) { Rel.AggiungiTestoSimbolo(gr, sis, m_inl); }
        public void Inserisci(UMisGrandezza gr, UMisSistema sis, RelStileTes sti) { Rel.AggiungiTestoSimbolo(gr, sis, m_inl, sti); }
        public void Inserisci(UMisGrandezza gr, UMisSistema sis, UMis.OpzTestoSimbolo opz) { Rel.AggiungiTestoSimbolo(gr, sis, opz, m_inl); }
        public void Inserisci(UMisGrandezza gr, UMisSistema sis, UMis.OpzTestoSimbolo opz, RelStileTes sti) { Rel.AggiungiTestoSimbolo(gr, sis, opz, m_inl, sti); }
        public void Inserisci(double val, UMisGrandezza gr, UMisSistema sis, UMis.OpzTestoNumero opz) { Rel.AggiungiTestoNumero(val, gr, sis, opz, m_inl); }
        public void Inserisci(double val, UMisGrandezza gr, UMisSistema sis, UMis.OpzTestoNumero opz, RelStileTes sti) { Rel.AggiungiTestoNumero(val, gr, sis, opz, m_inl, sti); }
        public void Inserisci(double val, UMisGrandezza gr, UMisSistema sis, UMis.OpzTesto opz) { Rel.AggiungiTestoMisura(val, gr, sis, opz, m_inl); }
        public void Inserisci(double val, UMisGrandezza gr, UMisSistema sis, UMis.OpzTesto opz, RelStileTes sti) { Rel.AggiungiTestoMisura(val, gr, sis, opz, m_inl, sti); }

        /// <summary>
        /// Same delegation pattern, keyed by a UMisConvenzioni typology and convention instead of a
        /// quantity and unit system.
        /// </summary>
        public void Inserisci(UMisConvenzioni.Tipologia tip, UMisConvenzioni con) { Rel.AggiungiTestoSimbolo(tip, con, m_inl); }
        public void Inserisci(UMisConvenzioni.Tipologia tip, UMisConvenzioni con, RelStileTes sti) { Rel.AggiungiTestoSimbolo(tip, con, m_inl, sti); }
        public void Inserisci(UMisConvenzioni.Tipologia tip, UMisConvenzioni con, UMis.OpzTestoSimbolo opz) { Rel.AggiungiTestoSimbolo(tip, con, opz, m_inl); }
        public void Inserisci(UMisConvenzioni.Tipologia tip, UMisConvenzioni con, UMis.OpzTestoSimbolo opz, RelStileTes sti) { Rel.AggiungiTestoSimbolo(tip, con, opz, m_inl, sti); }
        public void Inserisci(double val, UMisConvenzioni.Tipologia tip, UMisConvenzioni con, UMis.OpzTestoNumero opz) { Rel.AggiungiTestoNumero(val, tip, con, opz, m_inl); }
        public void Inserisci(double val, UMisConvenzioni.Tipologia tip, UMisConvenzioni con, UMis.OpzTestoNumero opz, RelStileTes sti) { Rel.AggiungiTestoNumero(val, tip, con, opz, m_inl, sti); }
        public void Inserisci(double val, UMisConvenzioni.Tipologia tip, UMisConvenzioni con, UMis.OpzTesto opz) { Rel.AggiungiTestoMisura(val, tip, con, opz, m_inl); }
        public void Inserisci(double val, UMisConvenzioni.Tipologia tip, UMisConvenzioni con, UMis.OpzTesto opz, RelStileTes sti) { Rel.AggiungiTestoMisura(val, tip, con, opz, m_inl, sti); }

        /// <summary>
        /// Accoda un'immagine in linea.
        /// </summary>
        public void Immagine(string nomefile, RelImmagine.RelImgFormato f) { m_inl.Aggiungi(new RelImmagine(nomefile, f)); }
        /// <summary>
        /// The sizes in cm and md are packed into a new RelStileImm and passed to the styled
        /// overload below.
        /// </summary>
        public void Immagine(string nomefile, RelImmagine.RelImgFormato f, RelStileImm.RelDimImmagine md, float bcm, float hcm) { Immagine(nomefile, f, new RelStileImm(md, bcm, hcm)); }
        public void Immagine(string nomefile, RelImmagine.RelImgFormato f, RelStileImm sti) { m_inl.Aggiungi(new RelImmagine(nomefile, f, sti)); }

        /// <summary>
        /// Accoda un a capo.
        /// </summary>
        public void ACapo() { m_inl.Aggiungi(new RelACapo()); }

        /// <summary>
        /// Toglie l'ultimo elemento in linea e lo restituisce.
        /// </summary>
        public IRelInlinea Estrai() { return m_inl.Estrai(); }

        /// <summary>
        /// Restituisce l'i-esimo elemento in linea.
        /// </summary>
        public IRelInlinea Leggi(int i) { return m_inl[i]; }

        /// <summary>
        /// Elimina l'i-esimo elemento in linea.
        /// </summary>
        public void Elimina(int i) { m_inl.Elimina(i); }

        /// <summary>
        /// ops is not used; the writer receives the whole paragraph together with opr.
        /// </summary>
        public void Esegui(IRelScrittore s, RelOpzRelazione opr, RelOpzScrittore ops)
        {
            s.ScriviParagrafo(this, opr);
        }

        object ICloneable.Clone()
        {
            return Clone();
        }

        public RelEParagrafo Clone()
        {
            // MemberwiseClone copies m_sti, and because strings are immutable, sharing that
            // reference is enough; only the inline set needs its own copy.
            RelEParagrafo ret = (RelEParagrafo)MemberwiseClone();
            ret.m_inl = m_inl.Clone();
            return ret;
        }

        public override bool Equals(object obj)
        {
            RelEParagrafo cfr = obj as RelEParagrafo;
            if (cfr == null)
            {
                return false;
            }
            // Equal only when the style names match by ordinal string comparison and the inline
            // sets are equal.
            return m_sti == cfr.m_sti && m_inl.Equals(cfr.m_inl);
        }

        public override int GetHashCode()
        {
            // The hash is the inline count, which equal paragraphs always share; for example, two
            // paragraphs with 3 items each hash to 3 whatever their text or style.
            return m_inl.Numero;
        }

        public void ConvertiInXml(XmlWriter wrt, string ns_uri)
        {
            wrt.WriteStartElement("RelEParagrafo", ns_uri);
            wrt.WriteAttributeString("versione", ns_uri, "1.0");
            // sti is always written, even when empty, so reading it back restores the default
            // style as an empty name.
            wrt.WriteAttributeString("sti", ns_uri, m_sti);
            m_inl.ConvertiInXml(wrt, ns_uri);
            wrt.WriteEndElement();
        }

        public void ConvertiDaXml(XmlReader rdr, string ns_uri)
        {
            Rel.XmlControlla(rdr, "RelEParagrafo");
            // Attributes other than sti, such as versione, are ignored; if sti is absent, the
            // current value stays.
            while (rdr.MoveToNextAttribute())
            {
                if (rdr.LocalName == "sti")
                {
                    m_sti = rdr.Value;
                }
            }
            // Every child element goes to m_inl.ConvertiDaXml, matching ConvertiInXml, which
            // writes only the inline set as content.
            Rel.XmlLeggiFigli(rdr, r => m_inl.ConvertiDaXml(r, ns_uri));
        }
    }
}
