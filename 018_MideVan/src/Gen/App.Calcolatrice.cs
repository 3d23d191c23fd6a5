using System;
using System.Diagnostics;

namespace MideVan
{
    public static partial class App
    {
        /// <summary>
        /// Avvia la calcolatrice di sistema; restituisce False se non si avvia.
        /// </summary>
        public static bool AvviaCalcolatrice()
        {
            try
            {
                Process.Start(new ProcessStartInfo("calc.exe") { UseShellExecute = true });
                return true;
            }
            catch (Exception)
            {
                return false;
            }
        }
    }
}
