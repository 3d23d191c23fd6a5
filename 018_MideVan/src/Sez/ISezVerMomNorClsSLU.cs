namespace MideVan
{
    /// <summary>
    /// Calcestruzzo per la verifica a momento e sforzo normale agli stati limite ultimi.
    /// </summary>
    public interface ISezVerMomNorClsSLU
    {
        string Nome { get; }

        /// <summary>
        /// Deformazione di fine parabola epsC2 e ultima epsCu (valori positivi), resistenza di
        /// calcolo fcd, coefficiente che la riduce nel diagramma (per esempio 0.85) e modulo
        /// elastico.
        /// </summary>
        void DatiVerMomNorSLU(ref double epsC2, ref double epsCu, ref double fcd, ref double coeff, ref double modulo);
    }
}
