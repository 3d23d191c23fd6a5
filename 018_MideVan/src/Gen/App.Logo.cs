using System.Drawing;

namespace MideVan
{
    public static partial class App
    {
        /// <summary>
        /// Logo del produttore per le testate delle relazioni: un segnaposto bianco (il logo non è
        /// nei sorgenti). Ogni lettura restituisce una nuova immagine, da eliminare dopo l'uso.
        /// </summary>
        public static Image LogoCalrara
        {
            get
            {
                var b = new Bitmap(64, 64);
                using (var g = Graphics.FromImage(b))
                    g.Clear(Color.White);
                return b;
            }
        }
    }
}
