namespace MideVan
{
    /// <summary>
    /// Distribuzione statistica di una variabile continua.
    /// </summary>
    public interface IStatDistribuzione
    {
        /// <summary>
        /// Funzione di densità in x.
        /// </summary>
        double Densita(double x);

        /// <summary>
        /// Funzione di distribuzione cumulativa in x: probabilità di un valore non maggiore di x.
        /// </summary>
        double DistribuzioneCumulativa(double x);

        /// <summary>
        /// Inversa della distribuzione cumulativa: il valore con probabilità cumulativa p.
        /// </summary>
        double DistribuzioneCumulativaInversa(double p);
    }
}
