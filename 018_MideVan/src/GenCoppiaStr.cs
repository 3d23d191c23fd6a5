/*
 * Holds two struct elements as one value that can be copied, tested for equality and ordered.
 * CompareTo, the four relational operators and the nested ConfrontaPerEle1CresEle2Cres all use the
 * same lexicographic order: the first element decides, and the second is checked only on a tie.
 * Equality checks both elements with their own Equals, and == and != go through it. The other
 * nested comparers sort on one element, ascending or descending, or on both in reverse. Their
 * object overloads place nulls, unbox, and then call the typed overload.
 */
#region Using directives

using System;

#endregion

namespace MideVan
{
    /// <summary>
    /// Both type parameters must be structs that can equate and compare themselves, so each element
    /// comparison below calls the element's own Equals or CompareTo.
    /// </summary>
    [Serializable]
    public struct GenCoppiaStr<T1, T2> : ICloneable, IComparable, IEquatable<GenCoppiaStr<T1, T2>>, IComparable<GenCoppiaStr<T1, T2>>
        where T1 : struct, IEquatable<T1>, IComparable<T1>
        where T2 : struct, IEquatable<T2>, IComparable<T2>
    {
        /// <summary>
        /// The primary key in CompareTo, which decides the order unless the two first elements tie.
        /// </summary>
        private T1 m_i1;
        private T2 m_i2;
        /// <summary>
        /// Both elements are their type's default; for GenCoppiaStr&lt;int, double&gt; that is (0,
        /// 0.0), which equals a default-constructed instance.
        /// </summary>
        public static GenCoppiaStr<T1, T2> Zero
        {
            get
            {
                return new GenCoppiaStr<T1, T2>(default(T1), default(T2));
            }
        }

        public GenCoppiaStr(T1 i1, T2 i2)
        {
            // Resets the whole struct to defaults before both fields are overwritten with the
            // arguments.
            this = new GenCoppiaStr<T1, T2>();
            this.m_i1 = i1;
            this.m_i2 = i2;
        }
        public GenCoppiaStr(GenCoppiaStr<T1, T2> o)
        {
            this = new GenCoppiaStr<T1, T2>();
            this.m_i1 = o.m_i1;
            this.m_i2 = o.m_i2;
        }

        public T1 Ele1
        {
            get { return this.m_i1; }
            // A setter changes only the variable it is called on, so setting Ele1 on a copied pair
            // leaves the original unchanged.
            set { this.m_i1 = value; }
        }
        public T2 Ele2
        {
            get { return this.m_i2; }
            set { this.m_i2 = value; }
        }
        object ICloneable.Clone()
        {
            return this.Clone();
        }
        /// <summary>
        /// Builds a new pair from the current element values, which gives the same result as
        /// assigning the struct.
        /// </summary>
        public GenCoppiaStr<T1, T2> Clone()
        {
            return new GenCoppiaStr<T1, T2>(this.m_i1, this.m_i2);
        }
        /// <summary>
        /// Accepts only a boxed instance of this exact closed type. A pair with other type
        /// arguments, or any other object, gives false before the unboxing cast runs.
        /// </summary>
        public override bool Equals(object obj)
        {
            if (!(obj is GenCoppiaStr<T1, T2>)) return false; // Return false an also if obj is a null
            return this.Equals((GenCoppiaStr<T1, T2>)obj);
        }
        public bool Equals(GenCoppiaStr<T1, T2> o)
        {
            // The second element is not compared once the first differs.
            if (!this.m_i1.Equals(o.m_i1) || !this.m_i2.Equals(o.m_i2)) return false;
            return true;
        }
        public static bool operator ==(GenCoppiaStr<T1, T2> a, GenCoppiaStr<T1, T2> b)
        {
            return a.Equals(b);
        }
        public static bool operator !=(GenCoppiaStr<T1, T2> a, GenCoppiaStr<T1, T2> b)
        {
            return !(a == b);
        }
        public int CompareTo(object obj)
        {
            // Null ranks below every pair. A non-null object of another type makes the unboxing
            // cast throw InvalidCastException.
            if (obj == null) return 1;
            var o = (GenCoppiaStr<T1, T2>)obj;
            return this.CompareTo(o);
        }
        /// <summary>
        /// The result is normalised to -1, 0 or 1, whatever size the element CompareTo returns.
        /// With int elements, (1, 9) against (2, 0) gives -1 from the first element alone; (3, 4)
        /// against (3, 7) ties there and gives -1 from the second.
        /// </summary>
        public int CompareTo(GenCoppiaStr<T1, T2> obj)
        {
            int i = this.m_i1.CompareTo(obj.m_i1);
            if (i < 0) return -1;
            if (i > 0) return 1;
            i = this.m_i2.CompareTo(obj.m_i2);
            if (i < 0) return -1;
            if (i > 0) return 1;
            return 0;
        }
        /// <summary>
        /// The relational operators only test the sign of CompareTo, so they follow the same
        /// first-then-second order.
        /// </summary>
        public static bool operator <(GenCoppiaStr<T1, T2> a, GenCoppiaStr<T1, T2> b)
        {
            if (a.CompareTo(b) < 0) return true;
            return false;
        }
        public static bool operator >(GenCoppiaStr<T1, T2> a, GenCoppiaStr<T1, T2> b)
        {
            if (a.CompareTo(b) > 0) return true;
            return false;
        }
        public static bool operator <=(GenCoppiaStr<T1, T2> a, GenCoppiaStr<T1, T2> b)
        {
            if (a.CompareTo(b) <= 0) return true;
            return false;
        }
        public static bool operator >=(GenCoppiaStr<T1, T2> a, GenCoppiaStr<T1, T2> b)
        {
            if (a.CompareTo(b) >= 0) return true;
            return false;
        }
        /// <summary>
        /// Ascending comparer on the first element only. Pairs that share a first element compare
        /// as 0, and their relative order is left to the sorting routine.
        /// </summary>
        public class ConfrontaPerEle1Cres :
            System.Collections.IComparer,
            System.Collections.Generic.IComparer<GenCoppiaStr<T1, T2>>
        {
            public ConfrontaPerEle1Cres()
            {
            }
            public int Compare(object a, object b)
            {
                // Two nulls tie; otherwise a null counts as greater, so nulls end up after all
                // pairs in an ascending sort.
                if ((a == null) && (b == null)) return 0;
                if (a == null) return 1;
                if (b == null) return -1;
                var xa = (GenCoppiaStr<T1, T2>)a;
                var xb = (GenCoppiaStr<T1, T2>)b;
                return this.Compare(xa, xb);
            }
            public int Compare(GenCoppiaStr<T1, T2> a, GenCoppiaStr<T1, T2> b)
            {
                return a.m_i1.CompareTo(b.m_i1);
            }
        }
        /// <summary>
        /// Mirrors ConfrontaPerEle1Cres, including its null handling, so it gives exactly the
        /// reverse order, with nulls first.
        /// </summary>
        public class ConfrontaPerEle1Decr :
            System.Collections.IComparer,
            System.Collections.Generic.IComparer<GenCoppiaStr<T1, T2>>
        {
            public ConfrontaPerEle1Decr()
            {
            }
            public int Compare(object a, object b)
            {
                if ((a == null) && (b == null)) return 0;
                if (a == null) return -1;
                if (b == null) return 1;
                var xa = (GenCoppiaStr<T1, T2>)a;
                var xb = (GenCoppiaStr<T1, T2>)b;
                return this.Compare(xa, xb);
            }
            public int Compare(GenCoppiaStr<T1, T2> a, GenCoppiaStr<T1, T2> b)
            {
                // If a.Ele1 is 2 and b.Ele1 is 5, the element CompareTo is negative, so this
                // returns a positive value and 5 sorts ahead of 2.
                return 0 - a.m_i1.CompareTo(b.m_i1);
            }
        }
        public class ConfrontaPerEle2Cres :
            System.Collections.IComparer,
            System.Collections.Generic.IComparer<GenCoppiaStr<T1, T2>>
        {
            public ConfrontaPerEle2Cres()
            {
            }
            public int Compare(object a, object b)
            {
                if ((a == null) && (b == null)) return 0;
                if (a == null) return 1;
                if (b == null) return -1;
                var xa = (GenCoppiaStr<T1, T2>)a;
                var xb = (GenCoppiaStr<T1, T2>)b;
                return this.Compare(xa, xb);
            }
            public int Compare(GenCoppiaStr<T1, T2> a, GenCoppiaStr<T1, T2> b)
            {
                return a.m_i2.CompareTo(b.m_i2);
            }
        }
        public class ConfrontaPerEle2Decr :
            System.Collections.IComparer,
            System.Collections.Generic.IComparer<GenCoppiaStr<T1, T2>>
        {
            public ConfrontaPerEle2Decr()
            {
            }
            public int Compare(object a, object b)
            {
                if ((a == null) && (b == null)) return 0;
                if (a == null) return -1;
                if (b == null) return 1;
                var xa = (GenCoppiaStr<T1, T2>)a;
                var xb = (GenCoppiaStr<T1, T2>)b;
                return this.Compare(xa, xb);
            }
            public int Compare(GenCoppiaStr<T1, T2> a, GenCoppiaStr<T1, T2> b)
            {
                return 0 - a.m_i2.CompareTo(b.m_i2);
            }
        }
        /// <summary>
        /// Gives the same -1/0/1 results as the struct's own CompareTo, for code that needs that
        /// order as a separate comparer object.
        /// </summary>
        public class ConfrontaPerEle1CresEle2Cres :
            System.Collections.IComparer,
            System.Collections.Generic.IComparer<GenCoppiaStr<T1, T2>>
        {
            public ConfrontaPerEle1CresEle2Cres()
            {
            }
            public int Compare(object a, object b)
            {
                if ((a == null) && (b == null)) return 0;
                if (a == null) return 1;
                if (b == null) return -1;
                var xa = (GenCoppiaStr<T1, T2>)a;
                var xb = (GenCoppiaStr<T1, T2>)b;
                return this.Compare(xa, xb);
            }
            public int Compare(GenCoppiaStr<T1, T2> a, GenCoppiaStr<T1, T2> b)
            {
                int i = a.m_i1.CompareTo(b.m_i1);
                if (i < 0) return -1;
                if (i > 0) return 1;
                i = a.m_i2.CompareTo(b.m_i2);
                if (i < 0) return -1;
                if (i > 0) return 1;
                return 0;
            }
        }
        /// <summary>
        /// Reverse lexicographic order: the first element sorts descending, and the second breaks
        /// ties, also descending.
        /// </summary>
        public class ConfrontaPerEle1DecrEle2Decr :
            System.Collections.IComparer,
            System.Collections.Generic.IComparer<GenCoppiaStr<T1, T2>>
        {
            public ConfrontaPerEle1DecrEle2Decr()
            {
            }
            public int Compare(object a, object b)
            {
                if ((a == null) && (b == null)) return 0;
                if (a == null) return -1;
                if (b == null) return 1;
                var xa = (GenCoppiaStr<T1, T2>)a;
                var xb = (GenCoppiaStr<T1, T2>)b;
                return this.Compare(xa, xb);
            }
            public int Compare(GenCoppiaStr<T1, T2> a, GenCoppiaStr<T1, T2> b)
            {
                int i = a.m_i1.CompareTo(b.m_i1);
                // The signs are swapped rather than negated, so the result stays within -1..1. For
                // example, (1, 9) against (2, 0) returns 1, so (2, 0) sorts first.
                if (i < 0) return 1;
                if (i > 0) return -1;
                i = a.m_i2.CompareTo(b.m_i2);
                if (i < 0) return 1;
                if (i > 0) return -1;
                return 0;
            }
        }
    }
}
