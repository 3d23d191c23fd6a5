/*
 * Writes a report to a UTF-8 HTML file, acting as an IRelScrittore that the report elements call
 * back into. PreparaStili must come first: it opens the file, writes the head, turns each
 * paragraph, table and image style into a numbered CSS class, and records which classes use Greek
 * characters. ApriCorpo, ScriviCopertina and the Scrivi methods then append body markup, while
 * ScriviTitolo also collects titles. ChiudiCorpo must come last: it writes the optional table of
 * contents from those titles and closes the file. Images are copied into a "<name>_file" folder
 * next to the page, under sequential names.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Globalization;
using System.IO;
using System.Net;
using System.Text;

namespace MideVan
{
    /// <summary>
    /// Scrive una relazione in un file HTML (UTF-8) con gli stili della relazione
    /// come classi CSS. Le immagini sono copiate nella cartella "&lt;nome&gt;_file" accanto
    /// al file HTML "&lt;nome&gt;.html" (quelle in un formato che i browser non mostrano, come i
    /// metafile, sono convertite in PNG).
    /// </summary>
    public sealed class RelScrittoreHtml : IRelScrittore
    {
        /// <summary>
        /// Full path of the HTML file; the image folder and the page title are derived from it.
        /// </summary>
        private string m_nf;
        private StreamWriter m_wrt;
        /// <summary>
        /// Counter used to name copied images; PreparaStili resets it to zero.
        /// </summary>
        private int m_nimg;
        /// <summary>
        /// Style name to index, matched case-insensitively; the index becomes the class suffix,
        /// e.g. index 1 gives "sp1".
        /// </summary>
        private Dictionary<string, int> m_par;
        private Dictionary<string, int> m_tab;
        private Dictionary<string, int> m_img;
        /// <summary>
        /// Keyed by class name ("sp0", "st2", "si1"), so GrecoClasse can look up a class returned
        /// by Classe.
        /// </summary>
        private Dictionary<string, bool> m_greco;
        /// <summary>
        /// Parallel to m_tit_liv: entry i is the title and its clamped level, both used by the
        /// table of contents.
        /// </summary>
        private List<RelETitolo> m_tit;
        private List<int> m_tit_liv;

        /// <summary>
        /// Prepara lo scrittore per il file dato; il file è creato da PreparaStili.
        /// </summary>
        public RelScrittoreHtml(string nomefile)
        {
            // Resolving to an absolute path means GetDirectoryName later yields a real folder even
            // when only a bare file name was given.
            m_nf = Path.GetFullPath(nomefile);
        }

        /// <summary>
        /// Restituisce il percorso del file HTML.
        /// </summary>
        public string NomeFile
        {
            get { return m_nf; }
        }

        // ********************************************************************
        // IRelScrittore
        // ********************************************************************

        public void PreparaStili(RelInsStili sti, RelOpzScrittore ops)
        {
            int i;
            // Each writer state is rebuilt here, so the other methods depend on PreparaStili
            // having run first.
            m_par = new Dictionary<string, int>(StringComparer.OrdinalIgnoreCase);
            m_tab = new Dictionary<string, int>(StringComparer.OrdinalIgnoreCase);
            m_img = new Dictionary<string, int>(StringComparer.OrdinalIgnoreCase);
            m_greco = new Dictionary<string, bool>();
            m_tit = new List<RelETitolo>();
            m_tit_liv = new List<int>();
            m_nimg = 0;

            // The second argument false overwrites any existing file, and UTF8Encoding(false)
            // writes no byte order mark.
            m_wrt = new StreamWriter(m_nf, false, new UTF8Encoding(false));
            m_wrt.NewLine = "\r\n";
            m_wrt.WriteLine("<!DOCTYPE html>");
            m_wrt.WriteLine("<html>");
            m_wrt.WriteLine("<head>");
            m_wrt.WriteLine("<meta http-equiv=\"Content-Type\" content=\"text/html; charset=utf-8\"/>");
            m_wrt.WriteLine("<title>" + Html(Path.GetFileNameWithoutExtension(m_nf)) + "</title>");
            m_wrt.WriteLine("<style type=\"text/css\">");
            m_wrt.WriteLine("body { font-family: 'Times New Roman', serif; font-size: 11pt; }");
            m_wrt.WriteLine("p { margin: 0.2em 0; white-space: pre-wrap; text-align: justify; }");
            m_wrt.WriteLine("table { border-collapse: collapse; margin: 0.5em auto; }");
            m_wrt.WriteLine("td { padding: 0.1em 0.4em; white-space: pre-wrap; }");
            m_wrt.WriteLine("img { max-width: 100%; }");
            m_wrt.WriteLine("div.immagine { text-align: center; margin: 0.5em 0; }");
            m_wrt.WriteLine("div.immagine p { text-align: inherit; }");
            m_wrt.WriteLine("div.immagine p.did { font-style: italic; }");
            m_wrt.WriteLine("div.copertina { page-break-after: always; }");
            // Every paragraph style gets rules for both p and td, because table cells reuse the
            // paragraph style of their table.
            for (i = 0; i < sti.StiParNumero; i++)
            {
                RelStilePar s = sti[i];
                // With two styles that differ only in case, the later index overwrites the earlier
                // one, so lookups resolve to the later class.
                m_par[s.Nome] = i;
                m_greco["sp" + i] = Greco(s.StileTesto);
                m_wrt.WriteLine("p.sp" + i + " { text-align: " + CssAllineamento(s.Allineamento) + "; " + CssTesto(s.StileTesto) + "}");
                m_wrt.WriteLine("td.sp" + i + " { " + CssTesto(s.StileTesto) + "}");
            }
            for (i = 0; i < sti.StiTabNumero; i++)
            {
                RelStileTab s = sti.StiTab(i);
                m_tab[s.Nome] = i;
                m_greco["st" + i] = Greco(s.StileTesto);
                // For tables, CssAllineamento returns margin declarations rather than a text-align
                // value.
                m_wrt.WriteLine("table.st" + i + " { " + CssAllineamento(s.Allineamento) + "}");
                m_wrt.WriteLine("table.st" + i + " td { " + CssTesto(s.StileTesto) + "}");
            }
            for (i = 0; i < sti.StiImgNumero; i++)
            {
                RelStileImg s = sti.StiImg(i);
                m_img[s.Nome] = i;
                m_greco["si" + i] = Greco(s.StileTesto);
                m_wrt.WriteLine("div.si" + i + " { text-align: " + CssAllineamento(s.Allineamento) + "; }");
                m_wrt.WriteLine("div.si" + i + " p.did { " + CssTesto(s.StileTesto) + "}");
            }
            m_wrt.WriteLine("</style>");
            m_wrt.WriteLine("</head>");
        }

        public void ApriCorpo(RelOpzScrittore ops)
        {
            m_wrt.WriteLine("<body>");
            // The advertising paragraph is written only when it is enabled and its text is not
            // empty.
            if (ops.InsPubblicita && !String.IsNullOrEmpty(ops.Pubblicita))
            {
                m_wrt.WriteLine("<p class=\"pubblicita\">" + Html(ops.Pubblicita) + "</p>");
            }
        }

        public void ScriviCopertina(RelCopertina cop, RelOpzScrittore ops)
        {
            m_wrt.WriteLine("<div class=\"copertina\">");
            // The cover runs with default report options and writes through this same writer, so
            // its markup lands inside the copertina div.
            cop.Esegui(this, new RelOpzRelazione(), ops);
            m_wrt.WriteLine("</div>");
        }

        /// <summary>
        /// After this call the writer is null, so no further elements can be written.
        /// </summary>
        public void ChiudiCorpo(RelOpzScrittore ops)
        {
            // Il sommario, se richiesto, va alla fine della relazione
            if (ops.CreaSommario && m_tit.Count > 0)
            {
                m_wrt.WriteLine("<div class=\"sommario\">");
                m_wrt.WriteLine("<h1>Sommario</h1>");
                for (int i = 0; i < m_tit.Count; i++)
                {
                    // Each entry links to the id given by ScriviTitolo and is indented two em per
                    // level below the first; a level 3 title gets margin-left 4em.
                    m_wrt.WriteLine("<p style=\"margin-left: " + (m_tit_liv[i] - 1) * 2 + "em; text-align: left;\"><a href=\"#tit" + (i + 1) + "\">" + Html(m_tit[i].Testo) + "</a></p>");
                }
                m_wrt.WriteLine("</div>");
            }
            m_wrt.WriteLine("</body>");
            m_wrt.WriteLine("</html>");
            m_wrt.Close();
            m_wrt = null;
        }

        public void ScriviTitolo(RelETitolo t, int livello)
        {
            // HTML has only h1 to h6, so the shifted level is clamped; 8 becomes h6 and 0 becomes
            // h1.
            int liv = Math.Max(1, Math.Min(6, livello));
            m_tit.Add(t);
            m_tit_liv.Add(liv);
            // The id uses the count after Add, so the first title is "tit1", matching the i + 1
            // used by the table of contents.
            m_wrt.WriteLine("<h" + liv + " id=\"tit" + m_tit.Count + "\">" + Html(t.Testo) + "</h" + liv + ">");
        }

        public void ScriviParagrafo(RelEParagrafo p, RelOpzRelazione opr)
        {
            string cls = Classe("sp", m_par, p.Stile);
            string s = Contenuto(p, GrecoClasse(cls), opr);
            // An empty paragraph gets a non-breaking space so it is not collapsed to zero height.
            m_wrt.WriteLine("<p" + AttrClasse(cls) + ">" + (s.Length == 0 ? "&#160;" : s) + "</p>");
        }

        public void ScriviTabella(RelETabella t, RelOpzRelazione opr)
        {
            int r, c, ncol, max, c0, col, span;
            string clt = Classe("st", m_tab, t.Stile);
            string clp = Classe("sp", m_par, t.StilePar);
            // Text is converted to Greek if either the table style or its paragraph style asks for
            // it.
            bool greco = GrecoClasse(clt) || GrecoClasse(clp);

            ncol = t.NumeroColonne;
            // Una tabella più larga del massimo di colonne è spezzata in più tabelle
            max = (opr.UsaMaxColTabelle && opr.MaxColTabelle > 0) ? opr.MaxColTabelle : Math.Max(ncol, 1);
            c0 = 0;
            // A do-while always writes at least one table, even when there are no columns. With 10
            // columns and a limit of 4, chunks start at c0 = 0, 4 and 8.
            do
            {
                m_wrt.WriteLine("<table" + AttrClasse(clt) + ">");
                for (r = 0; r < t.NumeroRighe; r++)
                {
                    StringBuilder sb = new StringBuilder("<tr>");
                    // col is the logical starting column of the next cell, counting spans, so it
                    // can run ahead of the cell index c.
                    col = 0;
                    for (c = 0; c < t[r].Numero; c++)
                    {
                        RelTabCella cel = t[r][c];
                        span = Math.Max(1, cel.IntervalloColonne);
                        // A cell goes into a chunk only if it starts inside that chunk, and its
                        // span is cut at the chunk edge. A cell at column 3 with span 3 and a
                        // limit of 4 becomes colspan 1, and it is not repeated in the following
                        // table.
                        if (col >= c0 && col < c0 + max)
                        {
                            sb.Append(Cella(cel, Math.Min(span, c0 + max - col), clp, greco, opr));
                        }
                        col += span;
                    }
                    sb.Append("</tr>");
                    m_wrt.WriteLine(sb.ToString());
                }
                m_wrt.WriteLine("</table>");
                c0 += max;
            } while (c0 < ncol);
        }

        public void ScriviImmagine(RelEImmagine i, RelOpzRelazione opr)
        {
            int n;
            string cls = Classe("si", m_img, i.Stile);
            StringBuilder sb = new StringBuilder();
            // The class list always contains "immagine" so the generic rules apply, followed by
            // the style class when there is one.
            m_wrt.WriteLine("<div class=\"immagine" + (cls == null ? "" : " " + cls) + "\">");
            m_wrt.WriteLine(opr.InsImmagini ? "<p>" + Immagine(i.Immagine) + "</p>" : "<p>" + Html("[Immagine omessa]") + "</p>");
            for (n = 0; n < i.Didascalia.Numero; n++)
            {
                // Caption pieces inherit the Greek setting of the image style class.
                sb.Append(Inlinea(i.Didascalia[n], GrecoClasse(cls), opr));
            }
            // The caption paragraph is written only if some caption content was produced.
            if (sb.Length > 0)
            {
                m_wrt.WriteLine("<p class=\"did\">" + sb.ToString() + "</p>");
            }
            m_wrt.WriteLine("</div>");
        }

        // ********************************************************************
        // Contenuti
        // ********************************************************************

        private string Cella(RelTabCella cel, int colspan, string clp, bool greco, RelOpzRelazione opr)
        {
            // A cell with no style of its own uses the predefined cell style, so CssCella always
            // has alignment and border values.
            RelStileCel s = cel.Stile ?? RelStileCel.Predefinito;
            StringBuilder sb = new StringBuilder("<td");
            if (clp != null)
            {
                sb.Append(AttrClasse(clp));
            }
            if (colspan > 1)
            {
                sb.Append(" colspan=\"" + colspan + "\"");
            }
            sb.Append(" style=\"" + CssCella(s) + "\">");
            sb.Append(Contenuto(cel, greco, opr));
            sb.Append("</td>");
            return sb.ToString();
        }

        /// <summary>
        /// Paragraphs and cells both expose IRelInsInlinea, so the same loop renders the content of
        /// either.
        /// </summary>
        private string Contenuto(IRelInsInlinea ins, bool greco, RelOpzRelazione opr)
        {
            StringBuilder sb = new StringBuilder();
            for (int i = 0; i < ins.NumeroInlinea; i++)
            {
                sb.Append(Inlinea(ins.Leggi(i), greco, opr));
            }
            return sb.ToString();
        }

        private string Inlinea(IRelInlinea e, bool greco, RelOpzRelazione opr)
        {
            // The type checks run in this order; anything that is neither a line break nor an
            // image is cast to RelTesto, and any other type throws InvalidCastException.
            if (e is RelACapo)
            {
                return "<br/>";
            }
            if (e is RelImmagine)
            {
                return opr.InsImmagini ? Immagine((RelImmagine)e) : Html("[Immagine omessa]");
            }
            RelTesto t = (RelTesto)e;
            RelStileTes st = t.Stile;
            string s = t.Stringa;
            // A text style that sets its own character type decides on its own, Greek only if that
            // type is Greco. Otherwise the flag inherited from the paragraph, table or image class
            // applies.
            if (((object)st != null && st.UsaCar) ? st.CarTipo == RelStileTes.RelCarTipo.Greco : greco)
            {
                // The Greek conversion runs before HTML encoding, so the converted characters are
                // escaped as well.
                s = Rel.TestoGreco(s);
            }
            s = Html(s);
            // Text with no style of its own returns the encoded string without any wrapping.
            if ((object)st == null)
            {
                return s;
            }
            string css = CssTesto(st);
            if (css.Length > 0)
            {
                s = "<span style=\"" + css + "\">" + s + "</span>";
            }
            // Superscript and subscript tags wrap outside the styled span.
            if (st.UsaPosizione && st.Posizione == RelStileTes.RelPosTesto.Apice)
            {
                s = "<sup>" + s + "</sup>";
            }
            else if (st.UsaPosizione && st.Posizione == RelStileTes.RelPosTesto.Pedice)
            {
                s = "<sub>" + s + "</sub>";
            }
            return s;
        }

        private string Immagine(RelImmagine img)
        {
            string css = CssDimensioni(img.Stile);
            return "<img src=\"" + CopiaImmagine(img.NomeFile) + "\" alt=\"\"" + (css.Length > 0 ? " style=\"" + css + "\"" : "") + "/>";
        }

        /// <summary>
        /// Copia l'immagine nella cartella delle immagini della relazione e ne
        /// restituisce l'indirizzo relativo. Il formato è quello del contenuto del
        /// file; JPEG, PNG, GIF e BMP restano come sono, gli altri diventano PNG.
        /// </summary>
        private string CopiaImmagine(string nf)
        {
            string est;
            // Rel.DatiImmagine returns the file bytes and, through est, the extension to use for
            // the copy.
            byte[] b = Rel.DatiImmagine(nf, true, out est);
            string dir = Path.Combine(Path.GetDirectoryName(m_nf), Path.GetFileNameWithoutExtension(m_nf) + "_file");
            // CreateDirectory does nothing when the folder already exists, so it is safe to call
            // for every image.
            Directory.CreateDirectory(dir);
            m_nimg++;
            // The "000" format pads to at least three digits, giving img001, img002 and so on,
            // then img1000 after 999.
            string nome = "img" + m_nimg.ToString("000") + est;
            File.WriteAllBytes(Path.Combine(dir, nome), b);
            // The folder name is URL-escaped, then the path is HTML-encoded for the attribute;
            // "rel 1.html" gives "rel%201_file/img001.png".
            return Html(Uri.EscapeDataString(Path.GetFileName(dir)) + "/" + nome);
        }

        // ********************************************************************
        // Stili
        // ********************************************************************

        private static string Classe(string pre, Dictionary<string, int> d, string nome)
        {
            int i;
            // A null, empty or unknown style name gives no class, and AttrClasse then writes no
            // attribute.
            if (String.IsNullOrEmpty(nome) || !d.TryGetValue(nome, out i))
            {
                return null;
            }
            return pre + i;
        }

        private static string AttrClasse(string cls)
        {
            return cls == null ? "" : " class=\"" + cls + "\"";
        }

        private bool GrecoClasse(string cls)
        {
            bool g;
            // An unknown or null class counts as not Greek.
            return cls != null && m_greco.TryGetValue(cls, out g) && g;
        }

        private static bool Greco(RelStileTes st)
        {
            return st.UsaCar && st.CarTipo == RelStileTes.RelCarTipo.Greco;
        }

        private static string CssTesto(RelStileTes st)
        {
            StringBuilder sb = new StringBuilder();
            if (st.UsaCar && st.CarTipo == RelStileTes.RelCarTipo.Nome && !String.IsNullOrEmpty(st.CarNome))
            {
                // Single quotes are removed so the name cannot end the quoted CSS string early.
                sb.Append("font-family: '" + st.CarNome.Replace("'", "") + "'; ");
            }
            if (st.UsaCarAltezza)
            {
                sb.Append("font-size: " + st.CarAltezza + "pt; ");
            }
            if (st.UsaCarColore)
            {
                sb.Append("color: " + CssColore(st.CarColore) + "; ");
            }
            if (st.UsaGrassetto)
            {
                sb.Append(st.Grassetto ? "font-weight: bold; " : "font-weight: normal; ");
            }
            if (st.UsaCorsivo)
            {
                sb.Append(st.Corsivo ? "font-style: italic; " : "font-style: normal; ");
            }
            return sb.ToString();
        }

        private static string CssCella(RelStileCel s)
        {
            string v, h;
            // The default branch covers centre-centre and any value not listed.
            switch (s.Allineamento)
            {
                case RelStileCel.RelAllCella.VCentroHSinistra: v = "middle"; h = "left"; break;
                case RelStileCel.RelAllCella.VCentroHDestra: v = "middle"; h = "right"; break;
                case RelStileCel.RelAllCella.VAltoHCentro: v = "top"; h = "center"; break;
                case RelStileCel.RelAllCella.VAltoHSinistra: v = "top"; h = "left"; break;
                case RelStileCel.RelAllCella.VAltoHDestra: v = "top"; h = "right"; break;
                case RelStileCel.RelAllCella.VBassoHCentro: v = "bottom"; h = "center"; break;
                case RelStileCel.RelAllCella.VBassoHSinistra: v = "bottom"; h = "left"; break;
                case RelStileCel.RelAllCella.VBassoHDestra: v = "bottom"; h = "right"; break;
                default: v = "middle"; h = "center"; break;
            }
            StringBuilder sb = new StringBuilder("text-align: " + h + "; vertical-align: " + v + "; ");
            sb.Append("border-top: " + CssBordo(s.RigaSup));
            sb.Append("border-bottom: " + CssBordo(s.RigaInf));
            sb.Append("border-left: " + CssBordo(s.RigaSin));
            sb.Append("border-right: " + CssBordo(s.RigaDes));
            if (s.UsaSfoColore)
            {
                sb.Append("background-color: " + CssColore(s.SfoColore) + ";");
            }
            return sb.ToString();
        }

        private static string CssBordo(bool riga)
        {
            return riga ? "1px solid #000000; " : "none; ";
        }

        private static string CssDimensioni(RelStileImm s)
        {
            // The invariant culture keeps a dot as the decimal separator, with up to three
            // decimals; 2.5 gives "2.5cm; ".
            string b = s.Base.ToString("0.###", CultureInfo.InvariantCulture) + "cm; ";
            string h = s.Altezza.ToString("0.###", CultureInfo.InvariantCulture) + "cm; ";
            switch (s.MetodoDimensioni)
            {
                case RelStileImm.RelDimImmagine.Esatte: return "width: " + b + "height: " + h;
                case RelStileImm.RelDimImmagine.BaseEsatta: return "width: " + b;
                case RelStileImm.RelDimImmagine.AltezzaEsatta: return "height: " + h;
                case RelStileImm.RelDimImmagine.Massime: return "max-width: " + b + "max-height: " + h;
                case RelStileImm.RelDimImmagine.BaseMassima: return "max-width: " + b;
                case RelStileImm.RelDimImmagine.AltezzaMassima: return "max-height: " + h;
            }
            // For any other sizing method the result is empty, and Immagine then leaves out the
            // style attribute.
            return "";
        }

        private static string CssAllineamento(RelStilePar.RelAllTesto al)
        {
            switch (al)
            {
                case RelStilePar.RelAllTesto.Sinistra: return "left";
                case RelStilePar.RelAllTesto.Centro: return "center";
                case RelStilePar.RelAllTesto.Destra: return "right";
            }
            // Any alignment not listed, including justified, maps to justify.
            return "justify";
        }

        private static string CssAllineamento(RelStileTab.RelAllTabella al)
        {
            switch (al)
            {
                case RelStileTab.RelAllTabella.Sinistra: return "margin-left: 0; margin-right: auto; ";
                case RelStileTab.RelAllTabella.Destra: return "margin-left: auto; margin-right: 0; ";
            }
            return "margin-left: auto; margin-right: auto; ";
        }

        private static string CssAllineamento(RelStileImg.RelAllImmagine al)
        {
            switch (al)
            {
                case RelStileImg.RelAllImmagine.Sinistra: return "left";
                case RelStileImg.RelAllImmagine.Destra: return "right";
            }
            return "center";
        }

        private static string CssColore(Color c)
        {
            // Alpha is dropped; pure red gives "#FF0000".
            return "#" + c.R.ToString("X2") + c.G.ToString("X2") + c.B.ToString("X2");
        }

        private static string Html(string s)
        {
            // Line breaks become <br/> after encoding, and CRLF is replaced first so it yields one
            // break, not two.
            return WebUtility.HtmlEncode(s).Replace("\r\n", "<br/>").Replace("\n", "<br/>").Replace("\r", "<br/>");
        }
    }
}
