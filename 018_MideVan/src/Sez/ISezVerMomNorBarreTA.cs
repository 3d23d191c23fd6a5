namespace MideVan
{
    /// <summary>
    /// Acciaio delle barre per la verifica a momento e sforzo normale alle tensioni ammissibili.
    /// </summary>
    public interface ISezVerMomNorBarreTA
    {
        string Nome { get; }

        /// <summary>
        /// Tensione ammissibile, modulo elastico e coefficiente di omogeneizzazione rispetto al
        /// calcestruzzo (rapporto tra i moduli, per esempio 15).
        /// </summary>
        void DatiVerMomNorTA(ref double sigamm, ref double modulo, ref double coeffOmog);
    }
}
