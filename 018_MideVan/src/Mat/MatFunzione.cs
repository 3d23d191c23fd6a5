using System;

namespace MideVan
{
    /// <summary>
    /// Funzione reale di variabile reale definita sull'intervallo [XMin, XMax].
    /// </summary>
    [Serializable]
    public abstract class MatFunzione
    {
        protected MatFunzione()
        {
        }

        /// <summary>
        /// Costruttore di copia (la base non ha dati propri).
        /// </summary>
        protected MatFunzione(MatFunzione f)
        {
        }

        /// <summary>
        /// Estremo inferiore del dominio.
        /// </summary>
        public abstract double XMin { get; }

        /// <summary>
        /// Estremo superiore del dominio.
        /// </summary>
        public abstract double XMax { get; }

        /// <summary>
        /// Valore della funzione in x.
        /// </summary>
        public abstract double Valore(double x);

        /// <summary>
        /// A questo livello due funzioni sono uguali se sono dello stesso tipo; le classi
        /// derivate confrontano i propri dati.
        /// </summary>
        public override bool Equals(object obj)
        {
            if (obj == null)
                return false;
            return obj.GetType() == GetType();
        }

        public override int GetHashCode()
        {
            return GetType().GetHashCode();
        }
    }
}
