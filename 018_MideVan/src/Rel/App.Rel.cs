using System.Diagnostics;
using System.IO;
using System.Windows.Forms;

namespace MideVan
{
    /// <summary>
    /// Scrittura e visualizzazione delle relazioni.
    /// </summary>
    public static partial class App
    {
        /// <summary>
        /// Scrive la relazione nel file RTF dato; con apri la mostra poi con il programma
        /// associato ai file RTF.
        /// </summary>
        public static void RelGeneraRtf(RelRelazione rel, string nomefile, bool apri)
        {
            rel.Esegui(new RelScrittoreRtf(nomefile));
            if (apri)
            {
                RelApriFile(nomefile);
            }
        }

        /// <summary>
        /// Scrive la relazione nel file di testo dato; con apri lo mostra poi con il
        /// programma associato ai file di testo.
        /// </summary>
        public static void RelGeneraTxt(RelRelazione rel, string nomefile, bool apri)
        {
            rel.Esegui(new RelScrittoreTxt(nomefile));
            if (apri)
            {
                RelApriFile(nomefile);
            }
        }

        /// <summary>
        /// Mostra la relazione nel controllo WebBrowser dato: la relazione è scritta come
        /// pagina HTML in un nuovo file della cartella temporanea.
        /// </summary>
        public static void RelApriWebCtr(RelRelazione rel, WebBrowser ctr)
        {
            string nf = Path.Combine(Path.GetTempPath(), Path.GetFileNameWithoutExtension(Path.GetRandomFileName()) + ".html");
            rel.Esegui(new RelScrittoreHtml(nf));
            ctr.Navigate(nf);
        }

        private static void RelApriFile(string nomefile)
        {
            Process pro = new Process();
            pro.StartInfo.FileName = nomefile;
            pro.StartInfo.UseShellExecute = true;
            pro.Start();
        }
    }
}
