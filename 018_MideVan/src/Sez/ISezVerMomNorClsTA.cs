namespace MideVan
{
    /// <summary>
    /// Calcestruzzo per la verifica a momento e sforzo normale alle tensioni ammissibili.
    /// </summary>
    public interface ISezVerMomNorClsTA
    {
        string Nome { get; }

        /// <summary>
        /// Tensione ammissibile (valore assoluto) e modulo elastico.
        /// </summary>
        void DatiVerMomNorTA(ref double sigamm, ref double modulo);
    }
}
