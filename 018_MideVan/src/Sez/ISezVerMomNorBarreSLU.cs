namespace MideVan
{
    /// <summary>
    /// Acciaio delle barre per la verifica a momento e sforzo normale agli stati limite ultimi.
    /// </summary>
    public interface ISezVerMomNorBarreSLU
    {
        string Nome { get; }

        /// <summary>
        /// Resistenza di snervamento fyd e ultima ftd di calcolo, deformazione ultima epsUd e di
        /// snervamento epsYd, modulo elastico.
        /// </summary>
        void DatiVerMomNorSLU(ref double fyd, ref double ftd, ref double epsUd, ref double epsYd, ref double modulo);
    }
}
