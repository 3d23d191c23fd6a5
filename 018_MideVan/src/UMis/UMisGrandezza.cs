/*
 * Describes a physical quantity by its dimension, plus a name, a type and a factor. Equality,
 * hashing, the == operator and the int cast all look only at the dimension. A custom quantity
 * therefore matches the predefined static instance with the same dimension, including as a
 * dictionary key such as the ones UMisSistema uses.
 */
using System;

namespace MideVan
{
    /// <summary>
    /// Grandezza fisica di cui si scrivono valori e unità di misura: la sua dimensione (che ne
    /// dà le unità) con nome, tipo e fattore. Due grandezze con la stessa dimensione sono la
    /// stessa grandezza.
    /// </summary>
    [Serializable]
    public sealed class UMisGrandezza : IEquatable<UMisGrandezza>
    {
        /// <summary>
        /// Predefined instances are built by the private constructor, so each has an empty name,
        /// type Nessuna and factor 1. CaricoLineare takes the Forza_Lunghezza dimension.
        /// </summary>
        public static readonly UMisGrandezza Nessuna = new UMisGrandezza(UMis.Dimensione.Nessuna);
        public static readonly UMisGrandezza Lunghezza = new UMisGrandezza(UMis.Dimensione.Lunghezza);
        public static readonly UMisGrandezza Area = new UMisGrandezza(UMis.Dimensione.Area);
        public static readonly UMisGrandezza Volume = new UMisGrandezza(UMis.Dimensione.Volume);
        public static readonly UMisGrandezza AngoloPiano = new UMisGrandezza(UMis.Dimensione.AngoloPiano);
        public static readonly UMisGrandezza Tempo = new UMisGrandezza(UMis.Dimensione.Tempo);
        public static readonly UMisGrandezza Massa = new UMisGrandezza(UMis.Dimensione.Massa);
        public static readonly UMisGrandezza Forza = new UMisGrandezza(UMis.Dimensione.Forza);
        public static readonly UMisGrandezza Coppia = new UMisGrandezza(UMis.Dimensione.Coppia);
        public static readonly UMisGrandezza CaricoLineare = new UMisGrandezza(UMis.Dimensione.Forza_Lunghezza);
        public static readonly UMisGrandezza Pressione = new UMisGrandezza(UMis.Dimensione.Pressione);
        public static readonly UMisGrandezza InversoPressione = new UMisGrandezza(UMis.Dimensione.InversoPressione);
        public static readonly UMisGrandezza PesoDiVolume = new UMisGrandezza(UMis.Dimensione.PesoDiVolume);
        public static readonly UMisGrandezza Velocita = new UMisGrandezza(UMis.Dimensione.Velocita);
        public static readonly UMisGrandezza Accelerazione = new UMisGrandezza(UMis.Dimensione.Accelerazione);

        /// <summary>
        /// All fields are readonly, so the hash code of an instance cannot change while it is a
        /// dictionary key.
        /// </summary>
        private readonly string m_nom;
        private readonly UMis.Dimensione m_dim;
        private readonly UMis.TipoDimensione m_tip;
        private readonly double m_fat;

        private UMisGrandezza(UMis.Dimensione dim)
            : this(string.Empty, dim, UMis.TipoDimensione.Nessuna, 1.0)
        {
        }

        public UMisGrandezza(string nome, UMis.Dimensione dim, UMis.TipoDimensione tipo, double fattore)
        {
            // A null name is stored as empty, so Nome never returns null.
            m_nom = nome ?? string.Empty;
            m_dim = dim;
            m_tip = tipo;
            m_fat = fattore;
        }

        public string Nome { get { return m_nom; } }

        public UMis.Dimensione Dimensione { get { return m_dim; } }

        public UMis.TipoDimensione Tipo { get { return m_tip; } }

        public double Fattore { get { return m_fat; } }

        public bool Equals(UMisGrandezza other)
        {
            // Name, type and factor are ignored. For example, a quantity built with
            // Dimensione.Pressione and factor 1000 equals UMisGrandezza.Pressione and finds the
            // "kPa" entry of a UMisSistema.
            return !ReferenceEquals(other, null) && other.m_dim == m_dim;
        }

        public override bool Equals(object obj)
        {
            return Equals(obj as UMisGrandezza);
        }

        public override int GetHashCode()
        {
            // The dimension index is the hash, which keeps it consistent with Equals.
            return (int)m_dim;
        }

        public static bool operator ==(UMisGrandezza a, UMisGrandezza b)
        {
            // Two nulls are equal. A null compared with an instance is unequal, because Equals
            // returns false on null.
            return ReferenceEquals(a, null) ? ReferenceEquals(b, null) : a.Equals(b);
        }

        public static bool operator !=(UMisGrandezza a, UMisGrandezza b)
        {
            return !(a == b);
        }

        /// <summary>Indice della dimensione della grandezza.</summary>
        public static explicit operator int(UMisGrandezza g)
        {
            // A null g throws NullReferenceException here.
            return (int)g.m_dim;
        }

        public override string ToString()
        {
            // Returns the dimension name, not Nome.
            return m_dim.ToString();
        }
    }
}
