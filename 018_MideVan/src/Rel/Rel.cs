using System;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using System.Text;
using System.Xml;

namespace MideVan
{
    /// <summary>
    /// Funzioni di servizio per la composizione delle relazioni.
    /// </summary>
    public static class Rel
    {
        /// <summary>
        /// Funzione che crea una relazione (passata a EstDatiProgramma.ProgSalvaRelazione).
        /// </summary>
        public delegate RelRelazione GeneraRelazione();

        // ********************************************************************
        // Testi di unità di misura
        // ********************************************************************

        /// <summary>
        /// Accoda il simbolo dell'unità di misura della grandezza nel sistema dato.
        /// </summary>
        public static void AggiungiTestoSimbolo(UMisGrandezza gr, UMisSistema sis, RelInsInlinea inl, RelStileTes sti = null)
        {
            AggiungiTestoSimbolo(gr, sis, UMis.OpzTesto.Predefinito.OpzioniSimbolo, inl, sti);
        }

        public static void AggiungiTestoSimbolo(UMisGrandezza gr, UMisSistema sis, UMis.OpzTestoSimbolo opz, RelInsInlinea inl, RelStileTes sti = null)
        {
            inl.Aggiungi(sis.TestoSimbolo(gr, opz), sti);
        }

        /// <summary>
        /// Accoda il valore convertito nell'unità della grandezza nel sistema dato.
        /// </summary>
        public static void AggiungiTestoNumero(double val, UMisGrandezza gr, UMisSistema sis, UMis.OpzTestoNumero opz, RelInsInlinea inl, RelStileTes sti = null)
        {
            inl.Aggiungi(sis.TestoNumero(val, gr, opz), sti);
        }

        /// <summary>
        /// Accoda il valore convertito seguito dal simbolo dell'unità.
        /// </summary>
        public static void AggiungiTestoMisura(double val, UMisGrandezza gr, UMisSistema sis, UMis.OpzTesto opz, RelInsInlinea inl, RelStileTes sti = null)
        {
            inl.Aggiungi(sis.TestoMisura(val, gr, opz), sti);
        }

        /// <summary>
        /// Accoda il simbolo dell'unità di misura della tipologia nelle convenzioni date.
        /// </summary>
        public static void AggiungiTestoSimbolo(UMisConvenzioni.Tipologia tip, UMisConvenzioni con, RelInsInlinea inl, RelStileTes sti = null)
        {
            AggiungiTestoSimbolo(tip, con, UMis.OpzTesto.Predefinito.OpzioniSimbolo, inl, sti);
        }

        public static void AggiungiTestoSimbolo(UMisConvenzioni.Tipologia tip, UMisConvenzioni con, UMis.OpzTestoSimbolo opz, RelInsInlinea inl, RelStileTes sti = null)
        {
            inl.Aggiungi(con.TestoSimbolo(tip, opz), sti);
        }

        public static void AggiungiTestoNumero(double val, UMisConvenzioni.Tipologia tip, UMisConvenzioni con, UMis.OpzTestoNumero opz, RelInsInlinea inl, RelStileTes sti = null)
        {
            inl.Aggiungi(con.TestoNumero(val, tip, opz), sti);
        }

        public static void AggiungiTestoMisura(double val, UMisConvenzioni.Tipologia tip, UMisConvenzioni con, UMis.OpzTesto opz, RelInsInlinea inl, RelStileTes sti = null)
        {
            inl.Aggiungi(con.TestoMisura(val, tip, opz), sti);
        }

        // ********************************************************************
        // Stili standard
        // ********************************************************************

        /// <summary>
        /// Crea lo stile di paragrafo standard (altezza in punti e nome del carattere;
        /// 0 e stringa vuota lasciano quelli predefiniti), lo inserisce nella relazione
        /// al posto di quello con lo stesso nome e lo applica a tutti i paragrafi.
        /// </summary>
        public static void AssegnaStileParagrafoStandard(RelRelazione rel, int altezza, string carattere,
            RelStilePar.RelAllTesto al = RelStilePar.RelAllTesto.Giustificato, string nome = "MideVan Paragrafo")
        {
            RelStilePar s = new RelStilePar();
            s.Nome = nome;
            s.Allineamento = al;
            s.StileTesto = StileTestoStandard(altezza, carattere);
            rel.Stili.StiParElimina(nome);
            rel.Stili.StiParInserisci(s);
            rel.ParApplicaStile(nome);
        }

        /// <summary>
        /// Crea lo stile di tabella standard e lo applica a tutte le tabelle.
        /// </summary>
        public static void AssegnaStileTabellaStandard(RelRelazione rel, int altezza, string carattere,
            RelStileTab.RelAllTabella al = RelStileTab.RelAllTabella.Centro, string nome = "MideVan Tabella")
        {
            RelStileTab s = new RelStileTab();
            s.Nome = nome;
            s.Allineamento = al;
            s.StileTesto = StileTestoStandard(altezza, carattere);
            rel.Stili.StiTabElimina(nome);
            rel.Stili.StiTabInserisci(s);
            rel.TabApplicaStile(nome);
        }

        /// <summary>
        /// Crea lo stile di immagine standard (il testo vale per le didascalie) e lo
        /// applica a tutte le immagini.
        /// </summary>
        public static void AssegnaStileImmagineStandard(RelRelazione rel, int altezza, string carattere,
            RelStileImg.RelAllImmagine al = RelStileImg.RelAllImmagine.Centro, string nome = "MideVan Immagine")
        {
            RelStileImg s = new RelStileImg();
            s.Nome = nome;
            s.Allineamento = al;
            s.StileTesto = StileTestoStandard(altezza, carattere);
            rel.Stili.StiImgElimina(nome);
            rel.Stili.StiImgInserisci(s);
            rel.ImgApplicaStile(nome);
        }

        private static RelStileTes StileTestoStandard(int altezza, string carattere)
        {
            RelStileTes st = new RelStileTes();
            if (altezza > 0)
            {
                st.CarAltezza = altezza;
            }
            if (!String.IsNullOrEmpty(carattere))
            {
                st.CarNome = carattere;
            }
            return st;
        }

        // ********************************************************************
        // Carattere greco
        // ********************************************************************

        private const string LATINO = "abcdefghijklmnopqrstuvwxyzABCDEFGHIJKLMNOPQRSTUVWXYZ";
        private const string GRECO = "αβχδεφγηιϕκλμνοπθρστυϖωξψζΑΒΧΔΕΦΓΗΙϑΚΛΜΝΟΠΘΡΣΤΥςΩΞΨΖ";

        /// <summary>
        /// Restituisce il testo scritto con il carattere greco: ogni lettera latina
        /// diventa la lettera greca dello stesso tasto (a = alfa, d = delta, s = sigma,
        /// j = fi, ...); gli altri caratteri restano come sono.
        /// </summary>
        public static string TestoGreco(string s)
        {
            StringBuilder sb = new StringBuilder(s.Length);
            foreach (char c in s)
            {
                int i = LATINO.IndexOf(c);
                sb.Append(i < 0 ? c : GRECO[i]);
            }
            return sb.ToString();
        }

        // ********************************************************************
        // File di immagine
        // ********************************************************************

        /// <summary>
        /// Restituisce il contenuto del file di immagine e la sua estensione (".jpg",
        /// ".png", ".gif" o ".bmp"), secondo il contenuto del file e non il nome.
        /// JPEG e PNG restano come sono, e così GIF e BMP se gifbmp è vero; gli altri
        /// formati (metafile, ...) sono convertiti in PNG.
        /// </summary>
        internal static byte[] DatiImmagine(string nf, bool gifbmp, out string est)
        {
            byte[] b = File.ReadAllBytes(nf);
            est = null;
            if (b.Length > 3 && b[0] == 0xFF && b[1] == 0xD8)
            {
                est = ".jpg";
            }
            else if (b.Length > 4 && b[0] == 0x89 && b[1] == 'P' && b[2] == 'N' && b[3] == 'G')
            {
                est = ".png";
            }
            else if (gifbmp && b.Length > 4 && b[0] == 'G' && b[1] == 'I' && b[2] == 'F')
            {
                est = ".gif";
            }
            else if (gifbmp && b.Length > 2 && b[0] == 'B' && b[1] == 'M')
            {
                est = ".bmp";
            }
            if (est != null)
            {
                return b;
            }
            using (MemoryStream ms = new MemoryStream())
            {
                using (Image im = Image.FromFile(nf))
                {
                    im.Save(ms, ImageFormat.Png);
                }
                est = ".png";
                return ms.ToArray();
            }
        }

        // ********************************************************************
        // XML degli elementi
        // ********************************************************************

        /// <summary>
        /// Controlla nome e versione dell'elemento corrente; lascia il lettore
        /// sull'attributo versione.
        /// </summary>
        internal static void XmlControlla(XmlReader rdr, string nome)
        {
            if (rdr.NodeType != XmlNodeType.Element || rdr.LocalName != nome)
            {
                throw new ErrXmlConvNomeElementoException(nome, rdr.LocalName);
            }
            if (!rdr.MoveToFirstAttribute() || rdr.LocalName != "versione")
            {
                throw new ErrXmlConvAttributoMancanteException(nome, "versione");
            }
            if (rdr.Value != "1.0")
            {
                throw new ErrXmlConvVersioneException(nome, rdr.Value);
            }
        }

        /// <summary>
        /// Passa ogni elemento figlio dell'elemento corrente a figlio (che deve
        /// leggerlo tutto) e lascia il lettore dopo la fine dell'elemento.
        /// </summary>
        internal static void XmlLeggiFigli(XmlReader rdr, Action<XmlReader> figlio)
        {
            int depth;
            rdr.MoveToElement();
            if (rdr.IsEmptyElement)
            {
                rdr.Read();
                return;
            }
            depth = rdr.Depth;
            rdr.Read();
            while (rdr.Depth > depth)
            {
                if (rdr.NodeType == XmlNodeType.Element)
                {
                    figlio(rdr);
                }
                else
                {
                    rdr.Read();
                }
            }
            rdr.Read();
        }

        /// <summary>
        /// Crea l'elemento di contenuto corrispondente al nome dell'elemento XML.
        /// </summary>
        internal static IRelElemento XmlCreaElemento(string nome)
        {
            switch (nome)
            {
                case "RelETitolo": return new RelETitolo();
                case "RelEParagrafo": return new RelEParagrafo();
                case "RelETabella": return new RelETabella();
                case "RelEImmagine": return new RelEImmagine();
                case "RelEInsElementi": return new RelEInsElementi();
                case "RelELista": return new RelELista();
            }
            return null;
        }

        /// <summary>
        /// Crea l'elemento in linea corrispondente al nome dell'elemento XML.
        /// </summary>
        internal static IRelInlinea XmlCreaInlinea(string nome)
        {
            switch (nome)
            {
                case "RelTesto": return new RelTesto();
                case "RelImmagine": return new RelImmagine();
                case "RelACapo": return new RelACapo();
            }
            return null;
        }
    }
}
