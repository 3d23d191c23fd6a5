/*
 * Builds an RTF document in memory and writes it to disk in one step. PreparaStili creates the
 * body buffer and the font and colour tables, with font 0 preset. The Scrivi methods append
 * headings, paragraphs, tables and images to the body, while Formato, Font and Colore add fonts
 * and colours to the tables as styles need them. ChiudiCorpo adds the optional summary, puts the
 * header and both tables in front of the body and saves everything as ASCII. PreparaStili must
 * therefore come before every other call and ChiudiCorpo last, because the tables are only
 * complete once the body is finished.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Globalization;
using System.IO;
using System.Text;

namespace MideVan
{
    /// <summary>
    /// Scrive una relazione in un file RTF (pagina A4, margini di 2 cm) con gli
    /// stili della relazione e le immagini incorporate (JPEG o PNG; gli altri
    /// formati sono convertiti in PNG).
    /// </summary>
    public sealed class RelScrittoreRtf : IRelScrittore
    {
        // Larghezza utile della pagina in twip (17 cm)
        private const int LARGHEZZA = 9638;
        /// <summary>
        /// Twips per centimetre: 1440 per inch divided by 2.54, about 566.93; 17 cm times this
        /// gives about 9638, the value of LARGHEZZA.
        /// </summary>
        private const double TWIP_CM = 1440.0 / 2.54;

        private string m_nf;
        /// <summary>
        /// Holds only the body; the header with the font and colour tables is put in front of it in
        /// ChiudiCorpo.
        /// </summary>
        private StringBuilder m_rtf;
        private RelInsStili m_sti;
        /// <summary>
        /// The position in this list is the number used in \f; entries are only ever added, so
        /// numbers already written stay valid.
        /// </summary>
        private List<string> m_font;
        /// <summary>
        /// Holds the colours without the automatic entry that the RTF table starts with, so the RTF
        /// index is the list index plus one.
        /// </summary>
        private List<Color> m_col;
        /// <summary>
        /// Parallel to m_tit_liv: the heading at position i has the clamped level at position i,
        /// used by the summary.
        /// </summary>
        private List<RelETitolo> m_tit;
        private List<int> m_tit_liv;

        /// <summary>
        /// Prepara lo scrittore per il file dato; il file è scritto da ChiudiCorpo.
        /// </summary>
        public RelScrittoreRtf(string nomefile)
        {
            m_nf = Path.GetFullPath(nomefile);
        }

        /// <summary>
        /// Restituisce il percorso del file RTF.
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
            m_sti = sti;
            m_rtf = new StringBuilder();
            m_font = new List<string>();
            // Font 0 must be first: the header declares \deff0 and every paragraph in the body
            // starts with \f0.
            m_font.Add("Times New Roman");
            m_col = new List<Color>();
            m_tit = new List<RelETitolo>();
            m_tit_liv = new List<int>();
        }

        public void ApriCorpo(RelOpzScrittore ops)
        {
            if (ops.InsPubblicita && !String.IsNullOrEmpty(ops.Pubblicita))
            {
                // The text is escaped, so braces or backslashes in it cannot break the document.
                m_rtf.Append(@"\pard\plain\f0\fs22\sa60\qc\i " + Esc(ops.Pubblicita) + "\\par\r\n");
            }
        }

        public void ScriviCopertina(RelCopertina cop, RelOpzScrittore ops)
        {
            // The cover gets a fresh RelOpzRelazione, so it uses default report options and not
            // the caller's.
            cop.Esegui(this, new RelOpzRelazione(), ops);
            // The page break keeps the cover on pages of its own.
            m_rtf.Append("\\page\r\n");
        }

        public void ChiudiCorpo(RelOpzScrittore ops)
        {
            int i;
            // Il sommario, se richiesto, va alla fine della relazione
            if (ops.CreaSommario && m_tit.Count > 0)
            {
                m_rtf.Append("\\page\r\n");
                m_rtf.Append(@"\pard\plain\f0\keepn\sb240\sa120\b\fs32 Sommario\par" + "\r\n");
                for (i = 0; i < m_tit.Count; i++)
                {
                    // Indent is 360 twips per level beyond the first: a level 3 heading gets
                    // \li720, a level 1 heading \li0.
                    m_rtf.Append(@"\pard\plain\f0\fs22\sa60\ql\li" + (m_tit_liv[i] - 1) * 360 + " " + Esc(m_tit[i].Testo) + "\\par\r\n");
                }
            }
            StringBuilder sb = new StringBuilder();
            sb.Append(@"{\rtf1\ansi\ansicpg1252\deff0\uc1" + "\r\n");
            sb.Append("{\\fonttbl");
            for (i = 0; i < m_font.Count; i++)
            {
                sb.Append("{\\f" + i + "\\fnil\\fcharset0 " + m_font[i] + ";}");
            }
            // The empty entry right after \colortbl is colour 0, the automatic colour, which is
            // why Colore adds one to its index.
            sb.Append("}\r\n{\\colortbl;");
            foreach (Color c in m_col)
            {
                sb.Append("\\red" + c.R + "\\green" + c.G + "\\blue" + c.B + ";");
            }
            sb.Append("}\r\n");
            // A4 is 11906 by 16838 twips and 1134 twips are 2 cm; 11906 minus two margins of 1134
            // gives 9638, equal to LARGHEZZA.
            sb.Append(@"\paperw11906\paperh16838\margl1134\margr1134\margt1134\margb1134" + "\r\n");
            sb.Append(m_rtf.ToString());
            sb.Append("}\r\n");
            File.WriteAllText(m_nf, sb.ToString(), Encoding.ASCII);
            // After this the body buffer is null, so any later Scrivi call fails until
            // PreparaStili runs again.
            m_rtf = null;
        }

        public void ScriviTitolo(RelETitolo t, int livello)
        {
            // Levels are clamped to 1..9 because \outlinelevel takes 0..8; sizes are in half
            // points, so 16, 14, 13 and 12 pt.
            int liv = Math.Max(1, Math.Min(9, livello));
            int fs = liv == 1 ? 32 : liv == 2 ? 28 : liv == 3 ? 26 : 24;
            m_tit.Add(t);
            m_tit_liv.Add(liv);
            // \keepn keeps the heading on the same page as the paragraph that follows it.
            m_rtf.Append(@"\pard\plain\f0\keepn\sb240\sa120\outlinelevel" + (liv - 1) + @"\b\fs" + fs + " " + Esc(t.Testo) + "\\par\r\n");
        }

        public void ScriviParagrafo(RelEParagrafo p, RelOpzRelazione opr)
        {
            RelStilePar sp = StilePar(p.Stile);
            // The cast to object compares references, so any overloaded == on the style types is
            // bypassed.
            RelStileTes st = (object)sp == null ? null : sp.StileTesto;
            // Without a paragraph style the text is justified at 11 pt, and Formato(null) adds
            // nothing.
            m_rtf.Append(@"\pard\plain\f0\fs22\sa60" + Allineamento((object)sp == null ? RelStilePar.RelAllTesto.Giustificato : sp.Allineamento) + Formato(st) + " ");
            m_rtf.Append(Contenuto(p, Greco(st), opr) + "\\par\r\n");
        }

        public void ScriviTabella(RelETabella t, RelOpzRelazione opr)
        {
            int r, c, ncol, max, c0, col, span, x, w;
            RelStileTab stab = String.IsNullOrEmpty(t.Stile) ? null : m_sti.StiTab(t.Stile);
            RelStilePar spar = StilePar(t.StilePar);
            RelStileTes stt = (object)stab == null ? null : stab.StileTesto;
            RelStileTes stp = (object)spar == null ? null : spar.StileTesto;
            // Greek conversion is the default for every cell when either the table style or the
            // paragraph style asks for it.
            bool greco = Greco(stt) || Greco(stp);
            string all = @"\trqc";
            if ((object)stab != null && stab.Allineamento == RelStileTab.RelAllTabella.Sinistra)
            {
                all = @"\trql";
            }
            else if ((object)stab != null && stab.Allineamento == RelStileTab.RelAllTabella.Destra)
            {
                all = @"\trqr";
            }

            ncol = t.NumeroColonne;
            // Una tabella più larga del massimo di colonne è spezzata in più tabelle
            max = (opr.UsaMaxColTabelle && opr.MaxColTabelle > 0) ? opr.MaxColTabelle : Math.Max(ncol, 1);
            c0 = 0;
            do
            {
                // Columns in each block share the usable width evenly: with 7 columns and max 3
                // the blocks start at 0, 3 and 6, and the widths are 9638/3 = 3212 twips twice,
                // then 9638 for the last single column.
                w = LARGHEZZA / Math.Max(1, Math.Min(max, ncol - c0));
                for (r = 0; r < t.NumeroRighe; r++)
                {
                    StringBuilder def = new StringBuilder(@"\trowd\trgaph70\trleft0" + all);
                    StringBuilder cel = new StringBuilder();
                    col = 0;
                    x = 0;
                    // col is the logical column where the cell starts, counting the spans of the
                    // cells before it.
                    for (c = 0; c < t[r].Numero; c++)
                    {
                        RelTabCella tc = t[r][c];
                        span = Math.Max(1, tc.IntervalloColonne);
                        // Only cells that start inside the block are written; a cell that starts
                        // before c0 is left out of the later blocks even if it spans into them.
                        if (col >= c0 && col < c0 + max)
                        {
                            RelStileCel s = tc.Stile ?? RelStileCel.Predefinito;
                            // \cellx takes the cumulative right edge, and spans are cut at the
                            // block end: with c0 0, max 3, col 2 and span 2 the cell gets only one
                            // width w.
                            x += w * Math.Min(span, c0 + max - col);
                            def.Append(DefCella(s) + @"\cellx" + x);
                            // The table style comes after the paragraph style, so where both set
                            // the same property the table style wins.
                            cel.Append(@"\pard\intbl\plain\f0\fs22" + AllCella(s.Allineamento, true) + Formato(stp) + Formato(stt) + " ");
                            cel.Append(Contenuto(tc, greco, opr) + "\\cell\r\n");
                        }
                        col += span;
                    }
                    // A row with no cell in this block is skipped, since an RTF row needs at least
                    // one cell.
                    if (x > 0)
                    {
                        m_rtf.Append(def.ToString() + "\r\n" + cel.ToString() + "\\row\r\n");
                    }
                }
                // An empty paragraph closes each block, so split parts become separate tables.
                m_rtf.Append(@"\pard\plain\f0\fs22\sa60\par" + "\r\n");
                // The do-while runs at least once, even when the table has no columns.
                c0 += max;
            } while (c0 < ncol);
        }

        public void ScriviImmagine(RelEImmagine i, RelOpzRelazione opr)
        {
            RelStileImg si = String.IsNullOrEmpty(i.Stile) ? null : m_sti.StiImg(i.Stile);
            RelStileTes st = (object)si == null ? null : si.StileTesto;
            string all = @"\qc";
            if ((object)si != null && si.Allineamento == RelStileImg.RelAllImmagine.Sinistra)
            {
                all = @"\ql";
            }
            else if ((object)si != null && si.Allineamento == RelStileImg.RelAllImmagine.Destra)
            {
                all = @"\qr";
            }
            // \keepn keeps the image on the same page as its caption.
            m_rtf.Append(@"\pard\plain\f0\fs22\sa60\keepn" + all + " " + (opr.InsImmagini ? Immagine(i.Immagine) : Esc("[Immagine omessa]")) + "\\par\r\n");
            if (i.Didascalia.Numero > 0)
            {
                m_rtf.Append(@"\pard\plain\f0\fs22\sa120\i" + all + Formato(st) + " ");
                for (int n = 0; n < i.Didascalia.Numero; n++)
                {
                    m_rtf.Append(Inlinea(i.Didascalia[n], Greco(st), opr));
                }
                m_rtf.Append("\\par\r\n");
            }
        }

        // ********************************************************************
        // Contenuti
        // ********************************************************************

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
            if (e is RelACapo)
            {
                return @"\line ";
            }
            if (e is RelImmagine)
            {
                return opr.InsImmagini ? Immagine((RelImmagine)e) : Esc("[Immagine omessa]");
            }
            // Any item that is neither a line break nor an image is taken to be a RelTesto; the
            // cast throws for other types.
            RelTesto t = (RelTesto)e;
            RelStileTes st = t.Stile;
            string s = t.Stringa;
            // A text with its own character setting decides for itself; otherwise it inherits the
            // greco flag of its container.
            if (((object)st != null && st.UsaCar) ? st.CarTipo == RelStileTes.RelCarTipo.Greco : greco)
            {
                s = Rel.TestoGreco(s);
            }
            string f = Formato(st);
            // The format goes in its own group so it applies only to this run and not to the text
            // after it.
            return f.Length == 0 ? Esc(s) : "{" + f + " " + Esc(s) + "}";
        }

        /// <summary>
        /// Restituisce l'immagine come gruppo \pict, con le dimensioni del file
        /// ridotte o imposte secondo lo stile e mai più larghe della pagina.
        /// </summary>
        private string Immagine(RelImmagine img)
        {
            string est;
            int pxw, pxh;
            double w, h, k;
            // Only the ".jpg" extension selects \jpegblip below; every other extension is written
            // as PNG.
            byte[] b = Rel.DatiImmagine(img.NomeFile, false, out est);
            using (MemoryStream ms = new MemoryStream(b))
            using (Image im = Image.FromStream(ms))
            {
                pxw = im.Width;
                pxh = im.Height;
                // Natural size in twips is pixels times 1440 divided by dpi, with 96 dpi when the
                // file has none: 960 px at 96 dpi gives 14400 twips.
                w = pxw * 1440.0 / (im.HorizontalResolution > 0 ? im.HorizontalResolution : 96);
                h = pxh * 1440.0 / (im.VerticalResolution > 0 ? im.VerticalResolution : 96);
            }
            RelStileImm s = img.Stile;
            // Style sizes are in centimetres and are converted to twips here.
            double bt = s.Base * TWIP_CM;
            double ht = s.Altezza * TWIP_CM;
            switch (s.MetodoDimensioni)
            {
                case RelStileImm.RelDimImmagine.Esatte:
                    w = bt;
                    h = ht;
                    break;
                case RelStileImm.RelDimImmagine.BaseEsatta:
                    // Only the width is fixed; the height follows the aspect ratio, as the width
                    // does in the next case.
                    h = h * bt / w;
                    w = bt;
                    break;
                case RelStileImm.RelDimImmagine.AltezzaEsatta:
                    w = w * ht / h;
                    h = ht;
                    break;
                case RelStileImm.RelDimImmagine.Massime:
                case RelStileImm.RelDimImmagine.BaseMassima:
                case RelStileImm.RelDimImmagine.AltezzaMassima:
                    // k starts at 1, so these methods only shrink the image, and a limit of zero
                    // or less is ignored: width 14400 with a 5 cm limit (2835 twips) gives k about
                    // 0.197.
                    k = 1;
                    if (s.MetodoDimensioni != RelStileImm.RelDimImmagine.AltezzaMassima && bt > 0)
                    {
                        k = Math.Min(k, bt / w);
                    }
                    if (s.MetodoDimensioni != RelStileImm.RelDimImmagine.BaseMassima && ht > 0)
                    {
                        k = Math.Min(k, ht / h);
                    }
                    w *= k;
                    h *= k;
                    break;
            }
            // This runs after the style, so even exact sizes are cut to the page width, with the
            // height scaled to keep the ratio.
            if (w > LARGHEZZA)
            {
                h = h * LARGHEZZA / w;
                w = LARGHEZZA;
            }
            StringBuilder sb = new StringBuilder();
            // \picw and \pich give the size in pixels, while \picwgoal and \pichgoal give the size
            // shown, in twips.
            sb.Append(@"{\pict" + (est == ".jpg" ? @"\jpegblip" : @"\pngblip") + @"\picw" + pxw + @"\pich" + pxh +
                @"\picwgoal" + (int)Math.Round(w) + @"\pichgoal" + (int)Math.Round(h) + "\r\n");
            for (int i = 0; i < b.Length; i++)
            {
                // Each byte becomes two lowercase hex digits, with a line break after every 64
                // bytes (128 characters).
                sb.Append(b[i].ToString("x2"));
                if (i % 64 == 63)
                {
                    sb.Append("\r\n");
                }
            }
            sb.Append("}");
            return sb.ToString();
        }

        // ********************************************************************
        // Stili
        // ********************************************************************

        private RelStilePar StilePar(string nome)
        {
            // An empty or null name means no style; other names are looked up in the style set as
            // given.
            return String.IsNullOrEmpty(nome) ? null : m_sti[nome];
        }

        private static bool Greco(RelStileTes st)
        {
            return (object)st != null && st.UsaCar && st.CarTipo == RelStileTes.RelCarTipo.Greco;
        }

        private string Formato(RelStileTes st)
        {
            StringBuilder sb = new StringBuilder();
            if ((object)st == null)
            {
                return "";
            }
            if (st.UsaCar && st.CarTipo == RelStileTes.RelCarTipo.Nome && !String.IsNullOrEmpty(st.CarNome))
            {
                sb.Append(@"\f" + Font(st.CarNome));
            }
            if (st.UsaCarAltezza)
            {
                // RTF sizes are in half points, so 12 pt becomes \fs24.
                sb.Append(@"\fs" + st.CarAltezza * 2);
            }
            if (st.UsaCarColore)
            {
                sb.Append(@"\cf" + Colore(st.CarColore));
            }
            if (st.UsaGrassetto)
            {
                sb.Append(st.Grassetto ? @"\b" : @"\b0");
            }
            if (st.UsaCorsivo)
            {
                sb.Append(st.Corsivo ? @"\i" : @"\i0");
            }
            if (st.UsaPosizione)
            {
                // Any position that is neither superscript nor subscript clears both with
                // \nosupersub.
                sb.Append(st.Posizione == RelStileTes.RelPosTesto.Apice ? @"\super" : st.Posizione == RelStileTes.RelPosTesto.Pedice ? @"\sub" : @"\nosupersub");
            }
            return sb.ToString();
        }

        private int Font(string nome)
        {
            // Semicolons, braces and backslashes are removed because they would end or break the
            // font table entry.
            string n = nome.Replace(";", "").Replace("{", "").Replace("}", "").Replace("\\", "");
            // Names are matched ignoring case, so "Arial" and "ARIAL" share one entry.
            int i = m_font.FindIndex(f => String.Compare(f, n, StringComparison.OrdinalIgnoreCase) == 0);
            if (i < 0)
            {
                m_font.Add(n);
                i = m_font.Count - 1;
            }
            return i;
        }

        private int Colore(Color c)
        {
            // Colours are compared by full ARGB value, so two colours that differ only in alpha
            // get separate entries.
            int i = m_col.FindIndex(x => x.ToArgb() == c.ToArgb());
            if (i < 0)
            {
                m_col.Add(c);
                i = m_col.Count - 1;
            }
            // L'indice 0 della tabella dei colori è il colore automatico
            return i + 1;
        }

        private string DefCella(RelStileCel s)
        {
            StringBuilder sb = new StringBuilder();
            if (s.RigaSup)
            {
                sb.Append(@"\clbrdrt\brdrs\brdrw10");
            }
            if (s.RigaSin)
            {
                sb.Append(@"\clbrdrl\brdrs\brdrw10");
            }
            if (s.RigaInf)
            {
                sb.Append(@"\clbrdrb\brdrs\brdrw10");
            }
            if (s.RigaDes)
            {
                sb.Append(@"\clbrdrr\brdrs\brdrw10");
            }
            if (s.UsaSfoColore)
            {
                sb.Append(@"\clcbpat" + Colore(s.SfoColore));
            }
            // The vertical alignment belongs to the cell definition; the horizontal one goes into
            // the cell paragraph in ScriviTabella.
            sb.Append(AllCella(s.Allineamento, false));
            return sb.ToString();
        }

        /// <summary>
        /// Restituisce l'allineamento orizzontale (oriz vero) o verticale della cella.
        /// </summary>
        private static string AllCella(RelStileCel.RelAllCella al, bool oriz)
        {
            switch (al)
            {
                case RelStileCel.RelAllCella.VCentroHSinistra: return oriz ? @"\ql" : @"\clvertalc";
                case RelStileCel.RelAllCella.VCentroHDestra: return oriz ? @"\qr" : @"\clvertalc";
                case RelStileCel.RelAllCella.VAltoHCentro: return oriz ? @"\qc" : @"\clvertalt";
                case RelStileCel.RelAllCella.VAltoHSinistra: return oriz ? @"\ql" : @"\clvertalt";
                case RelStileCel.RelAllCella.VAltoHDestra: return oriz ? @"\qr" : @"\clvertalt";
                case RelStileCel.RelAllCella.VBassoHCentro: return oriz ? @"\qc" : @"\clvertalb";
                case RelStileCel.RelAllCella.VBassoHSinistra: return oriz ? @"\ql" : @"\clvertalb";
                case RelStileCel.RelAllCella.VBassoHDestra: return oriz ? @"\qr" : @"\clvertalb";
            }
            // Any value not listed above is centred both ways.
            return oriz ? @"\qc" : @"\clvertalc";
        }

        private static string Allineamento(RelStilePar.RelAllTesto al)
        {
            switch (al)
            {
                case RelStilePar.RelAllTesto.Sinistra: return @"\ql";
                case RelStilePar.RelAllTesto.Centro: return @"\qc";
                case RelStilePar.RelAllTesto.Destra: return @"\qr";
            }
            // Any value other than left, centre or right is justified.
            return @"\qj";
        }

        /// <summary>
        /// Scrive il testo con i caratteri speciali di RTF e i caratteri non ASCII
        /// come codici Unicode.
        /// </summary>
        private static string Esc(string s)
        {
            StringBuilder sb = new StringBuilder(s.Length);
            for (int i = 0; i < s.Length; i++)
            {
                char c = s[i];
                if (c == '\\' || c == '{' || c == '}')
                {
                    sb.Append('\\').Append(c);
                }
                else if (c == '\t')
                {
                    sb.Append(@"\tab ");
                }
                else if (c == '\n')
                {
                    sb.Append(@"\line ");
                }
                else if (c == '\r')
                {
                    // A CR followed by LF gives no output, because the LF then gives the single
                    // \line; a lone CR gives its own \line.
                    if (i + 1 >= s.Length || s[i + 1] != '\n')
                    {
                        sb.Append(@"\line ");
                    }
                }
                else if (c > 127)
                {
                    // The short cast gives the signed 16-bit value RTF expects: 8364 stays 8364,
                    // while 0xFF01 becomes -255; the "?" is the fallback character.
                    sb.Append(@"\u" + ((short)c).ToString(CultureInfo.InvariantCulture) + "?");
                }
                else
                {
                    sb.Append(c);
                }
            }
            return sb.ToString();
        }
    }
}
