/*
 * Writes the report as UTF-8 plain text through a StreamWriter that PreparaStili opens and
 * ChiudiCorpo closes, so every other call must come between the two. Headings are underlined and
 * also stored, indented by level, for the summary that ChiudiCorpo writes at the end when asked.
 * Table cells are joined with tabs, and images are shown as their file name or as an omission
 * note. Greek conversion follows the same rule as in RelScrittoreRtf.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

namespace MideVan
{
    /// <summary>
    /// Scrive una relazione in un file di testo semplice (UTF-8): titoli
    /// sottolineati, paragrafi, tabelle con le celle separate da tabulazioni e
    /// le immagini indicate con il nome del file.
    /// </summary>
    public sealed class RelScrittoreTxt : IRelScrittore
    {
        private string m_nf;
        private StreamWriter m_wrt;
        private RelInsStili m_sti;
        /// <summary>
        /// Summary lines, already indented by level, collected in the order the headings arrive.
        /// </summary>
        private List<string> m_tit;

        /// <summary>
        /// Prepara lo scrittore per il file dato; il file è creato da PreparaStili.
        /// </summary>
        public RelScrittoreTxt(string nomefile)
        {
            m_nf = Path.GetFullPath(nomefile);
        }

        public void PreparaStili(RelInsStili sti, RelOpzScrittore ops)
        {
            m_sti = sti;
            m_tit = new List<string>();
            // An existing file is overwritten; Encoding.UTF8 makes the writer put a byte order
            // mark at the start.
            m_wrt = new StreamWriter(m_nf, false, Encoding.UTF8);
            m_wrt.NewLine = "\r\n";
        }

        public void ApriCorpo(RelOpzScrittore ops)
        {
            if (ops.InsPubblicita && !String.IsNullOrEmpty(ops.Pubblicita))
            {
                m_wrt.WriteLine(ops.Pubblicita);
                m_wrt.WriteLine();
            }
        }

        public void ScriviCopertina(RelCopertina cop, RelOpzScrittore ops)
        {
            // The cover gets fresh report options and is followed by an empty line.
            cop.Esegui(this, new RelOpzRelazione(), ops);
            m_wrt.WriteLine();
        }

        public void ChiudiCorpo(RelOpzScrittore ops)
        {
            // Il sommario, se richiesto, va alla fine della relazione
            if (ops.CreaSommario && m_tit.Count > 0)
            {
                // The private overload is used, so the summary heading is not itself added to
                // m_tit.
                ScriviTitolo("Sommario", 1);
                foreach (string t in m_tit)
                {
                    m_wrt.WriteLine(t);
                }
            }
            // Closing flushes the file; afterwards the writer is null and further writes fail
            // until PreparaStili runs again.
            m_wrt.Close();
            m_wrt = null;
        }

        public void ScriviTitolo(RelETitolo t, int livello)
        {
            // Levels are only clamped from below; the summary indents two spaces per level, so
            // level 3 gets four spaces.
            int liv = Math.Max(1, livello);
            m_tit.Add(new string(' ', 2 * (liv - 1)) + t.Testo);
            ScriviTitolo(t.Testo, liv);
        }

        private void ScriviTitolo(string testo, int liv)
        {
            m_wrt.WriteLine();
            m_wrt.WriteLine(testo);
            // The underline is as long as the text: '=' for level 1 and '-' for every deeper
            // level.
            m_wrt.WriteLine(new string(liv == 1 ? '=' : '-', testo.Length));
        }

        public void ScriviParagrafo(RelEParagrafo p, RelOpzRelazione opr)
        {
            RelStilePar sp = String.IsNullOrEmpty(p.Stile) ? null : m_sti[p.Stile];
            m_wrt.WriteLine(Contenuto(p, (object)sp != null && Greco(sp.StileTesto), opr));
        }

        public void ScriviTabella(RelETabella t, RelOpzRelazione opr)
        {
            RelStileTab stab = String.IsNullOrEmpty(t.Stile) ? null : m_sti.StiTab(t.Stile);
            RelStilePar spar = String.IsNullOrEmpty(t.StilePar) ? null : m_sti[t.StilePar];
            bool greco = ((object)stab != null && Greco(stab.StileTesto)) || ((object)spar != null && Greco(spar.StileTesto));
            for (int r = 0; r < t.NumeroRighe; r++)
            {
                StringBuilder sb = new StringBuilder();
                for (int c = 0; c < t[r].Numero; c++)
                {
                    if (c > 0)
                    {
                        sb.Append('\t');
                    }
                    // Un a capo dentro una cella resta sulla stessa riga
                    sb.Append(Contenuto(t[r][c], greco, opr).Replace("\r\n", " "));
                }
                m_wrt.WriteLine(sb.ToString());
            }
            m_wrt.WriteLine();
        }

        public void ScriviImmagine(RelEImmagine i, RelOpzRelazione opr)
        {
            RelStileImg si = String.IsNullOrEmpty(i.Stile) ? null : m_sti.StiImg(i.Stile);
            StringBuilder sb = new StringBuilder();
            // The image line is always written; the caption is written only if it produces some
            // text.
            m_wrt.WriteLine(Inlinea(i.Immagine, false, opr));
            for (int n = 0; n < i.Didascalia.Numero; n++)
            {
                sb.Append(Inlinea(i.Didascalia[n], (object)si != null && Greco(si.StileTesto), opr));
            }
            if (sb.Length > 0)
            {
                m_wrt.WriteLine(sb.ToString());
            }
        }

        private static string Contenuto(IRelInsInlinea ins, bool greco, RelOpzRelazione opr)
        {
            StringBuilder sb = new StringBuilder();
            for (int i = 0; i < ins.NumeroInlinea; i++)
            {
                sb.Append(Inlinea(ins.Leggi(i), greco, opr));
            }
            return sb.ToString();
        }

        private static string Inlinea(IRelInlinea e, bool greco, RelOpzRelazione opr)
        {
            if (e is RelACapo)
            {
                return "\r\n";
            }
            if (e is RelImmagine)
            {
                return opr.InsImmagini ? "[Immagine: " + ((RelImmagine)e).NomeFile + "]" : "[Immagine omessa]";
            }
            RelTesto t = (RelTesto)e;
            RelStileTes st = t.Stile;
            // An own character setting decides Greek conversion; otherwise the inherited flag
            // does.
            return (((object)st != null && st.UsaCar) ? st.CarTipo == RelStileTes.RelCarTipo.Greco : greco) ? Rel.TestoGreco(t.Stringa) : t.Stringa;
        }

        private static bool Greco(RelStileTes st)
        {
            return (object)st != null && st.UsaCar && st.CarTipo == RelStileTes.RelCarTipo.Greco;
        }
    }
}
