/*
 * Holds three struct elements as one value that can be copied, tested for equality and ordered.
 * CompareTo and the relational operators order lexicographically: the first element decides, the
 * second breaks ties, and the third is checked only when the first two are equal. Equals checks
 * all three elements with their own Equals, and == and != go through it. The nested comparers each
 * sort on a single element, ascending or descending. Their object overloads deal with nulls and
 * unbox before calling the typed overload.
 */
#region Using directives

using System;

#endregion

namespace MideVan
{
    /// <summary>
    /// Each element type must be a struct that equates and compares itself, so the methods below
    /// can call Equals and CompareTo directly on every field.
    /// </summary>
    [Serializable]
    public struct GenTernaStr<T1, T2, T3> : ICloneable, IComparable, IEquatable<GenTernaStr<T1, T2, T3>>, IComparable<GenTernaStr<T1, T2, T3>>
        where T1 : struct, IEquatable<T1>, IComparable<T1>
        where T2 : struct, IEquatable<T2>, IComparable<T2>
        where T3 : struct, IEquatable<T3>, IComparable<T3>
    {
        /// <summary>
        /// The fields are in key order: m_i1 is the primary key and m_i3 the last tie-breaker.
        /// </summary>
        private T1 m_i1;
        private T2 m_i2;
        private T3 m_i3;
        /// <summary>
        /// All three elements are their type's default; for GenTernaStr&lt;int, int, int&gt; that
        /// is (0, 0, 0).
        /// </summary>
        public static GenTernaStr<T1, T2, T3> Zero
        {
            get
            {
                return new GenTernaStr<T1, T2, T3>(default(T1), default(T2), default(T3));
            }
        }

        public GenTernaStr(T1 i1, T2 i2, T3 i3)
        {
            // Resets the whole struct before each field is set from its argument.
            this = new GenTernaStr<T1, T2, T3>();
            this.m_i1 = i1;
            this.m_i2 = i2;
            this.m_i3 = i3;
        }
        /// <summary>
        /// Copies o field by field, which gives the same result as plain assignment.
        /// </summary>
        public GenTernaStr(GenTernaStr<T1, T2, T3> o)
        {
            this = new GenTernaStr<T1, T2, T3>();
            this.m_i1 = o.m_i1;
            this.m_i2 = o.m_i2;
            this.m_i3 = o.m_i3;
        }

        public T1 Ele1
        {
            get { return this.m_i1; }
            // A setter changes only the variable it is called on; a copied value keeps its old
            // elements.
            set { this.m_i1 = value; }
        }
        public T2 Ele2
        {
            get { return this.m_i2; }
            set { this.m_i2 = value; }
        }
        public T3 Ele3
        {
            get { return this.m_i3; }
            set { this.m_i3 = value; }
        }
        object ICloneable.Clone()
        {
            return this.Clone();
        }
        /// <summary>
        /// Builds a new value from the three current element values.
        /// </summary>
        public GenTernaStr<T1, T2, T3> Clone()
        {
            return new GenTernaStr<T1, T2, T3>(this.m_i1, this.m_i2, this.m_i3);
        }
        /// <summary>
        /// Only a boxed value of this exact closed type reaches the typed Equals; anything else
        /// gives false.
        /// </summary>
        public override bool Equals(object obj)
        {
            if (!(obj is GenTernaStr<T1, T2, T3>)) return false; // Return false an also if obj is a null
            return this.Equals((GenTernaStr<T1, T2, T3>)obj);
        }
        public bool Equals(GenTernaStr<T1, T2, T3> o)
        {
            // The checks stop at the first element that differs.
            if (!this.m_i1.Equals(o.m_i1) ||
                !this.m_i2.Equals(o.m_i2) ||
                !this.m_i3.Equals(o.m_i3)) return false;
            return true;
        }
        public static bool operator ==(GenTernaStr<T1, T2, T3> a, GenTernaStr<T1, T2, T3> b)
        {
            return a.Equals(b);
        }
        public static bool operator !=(GenTernaStr<T1, T2, T3> a, GenTernaStr<T1, T2, T3> b)
        {
            return !(a == b);
        }
        public int CompareTo(object obj)
        {
            // Null ranks below every value. A non-null object of another type makes the unboxing
            // cast throw InvalidCastException.
            if (obj == null) return 1;
            var o = (GenTernaStr<T1, T2, T3>)obj;
            return this.CompareTo(o);
        }
        /// <summary>
        /// The result is normalised to -1, 0 or 1. For example, (4, 1, 8) against (4, 1, 2) ties on
        /// the first two elements and returns 1 from the third; (4, 1, 8) against (5, 0, 0) returns
        /// -1 at the first.
        /// </summary>
        public int CompareTo(GenTernaStr<T1, T2, T3> obj)
        {
            int i = this.m_i1.CompareTo(obj.m_i1);
            if (i < 0) return -1;
            if (i > 0) return 1;
            i = this.m_i2.CompareTo(obj.m_i2);
            if (i < 0) return -1;
            if (i > 0) return 1;
            i = this.m_i3.CompareTo(obj.m_i3);
            if (i < 0) return -1;
            if (i > 0) return 1;
            return 0;
        }
        /// <summary>
        /// The relational operators only test the sign of CompareTo, so they share its order.
        /// </summary>
        public static bool operator <(GenTernaStr<T1, T2, T3> a, GenTernaStr<T1, T2, T3> b)
        {
            if (a.CompareTo(b) < 0) return true;
            return false;
        }
        public static bool operator >(GenTernaStr<T1, T2, T3> a, GenTernaStr<T1, T2, T3> b)
        {
            if (a.CompareTo(b) > 0) return true;
            return false;
        }
        public static bool operator <=(GenTernaStr<T1, T2, T3> a, GenTernaStr<T1, T2, T3> b)
        {
            if (a.CompareTo(b) <= 0) return true;
            return false;
        }
        public static bool operator >=(GenTernaStr<T1, T2, T3> a, GenTernaStr<T1, T2, T3> b)
        {
            if (a.CompareTo(b) >= 0) return true;
            return false;
        }
        /// <summary>
        /// Ascending comparer on the first element only. The second and third are ignored, so
        /// values sharing Ele1 compare as 0 and their order is left to the sorting routine.
        /// </summary>
        public class ConfrontaPerEle1Cres :
            System.Collections.IComparer,
            System.Collections.Generic.IComparer<GenTernaStr<T1, T2, T3>>
        {
            public ConfrontaPerEle1Cres()
            {
            }
            public int Compare(object a, object b)
            {
                // Two nulls tie; otherwise a null counts as greater, so nulls sort after every
                // value.
                if ((a == null) && (b == null)) return 0;
                if (a == null) return 1;
                if (b == null) return -1;
                var xa = (GenTernaStr<T1, T2, T3>)a;
                var xb = (GenTernaStr<T1, T2, T3>)b;
                return this.Compare(xa, xb);
            }
            public int Compare(GenTernaStr<T1, T2, T3> a, GenTernaStr<T1, T2, T3> b)
            {
                // The element result is passed back unnormalised, so only its sign should be
                // relied on.
                return a.m_i1.CompareTo(b.m_i1);
            }
        }
        /// <summary>
        /// The descending mirror of ConfrontaPerEle1Cres, with its null handling reversed too, so
        /// nulls sort first.
        /// </summary>
        public class ConfrontaPerEle1Decr :
            System.Collections.IComparer,
            System.Collections.Generic.IComparer<GenTernaStr<T1, T2, T3>>
        {
            public ConfrontaPerEle1Decr()
            {
            }
            public int Compare(object a, object b)
            {
                if ((a == null) && (b == null)) return 0;
                if (a == null) return -1;
                if (b == null) return 1;
                var xa = (GenTernaStr<T1, T2, T3>)a;
                var xb = (GenTernaStr<T1, T2, T3>)b;
                return this.Compare(xa, xb);
            }
            public int Compare(GenTernaStr<T1, T2, T3> a, GenTernaStr<T1, T2, T3> b)
            {
                // If a.Ele1 is 2 and b.Ele1 is 6, the element CompareTo is negative, so this
                // returns a positive value and 6 sorts ahead of 2.
                return 0 - a.m_i1.CompareTo(b.m_i1);
            }
        }
        /// <summary>
        /// The same single-key scheme on the second element, ascending here and descending in
        /// ConfrontaPerEle2Decr.
        /// </summary>
        public class ConfrontaPerEle2Cres :
            System.Collections.IComparer,
            System.Collections.Generic.IComparer<GenTernaStr<T1, T2, T3>>
        {
            public ConfrontaPerEle2Cres()
            {
            }
            public int Compare(object a, object b)
            {
                if ((a == null) && (b == null)) return 0;
                if (a == null) return 1;
                if (b == null) return -1;
                var xa = (GenTernaStr<T1, T2, T3>)a;
                var xb = (GenTernaStr<T1, T2, T3>)b;
                return this.Compare(xa, xb);
            }
            public int Compare(GenTernaStr<T1, T2, T3> a, GenTernaStr<T1, T2, T3> b)
            {
                return a.m_i2.CompareTo(b.m_i2);
            }
        }
        public class ConfrontaPerEle2Decr :
            System.Collections.IComparer,
            System.Collections.Generic.IComparer<GenTernaStr<T1, T2, T3>>
        {
            public ConfrontaPerEle2Decr()
            {
            }
            public int Compare(object a, object b)
            {
                if ((a == null) && (b == null)) return 0;
                if (a == null) return -1;
                if (b == null) return 1;
                var xa = (GenTernaStr<T1, T2, T3>)a;
                var xb = (GenTernaStr<T1, T2, T3>)b;
                return this.Compare(xa, xb);
            }
            public int Compare(GenTernaStr<T1, T2, T3> a, GenTernaStr<T1, T2, T3> b)
            {
                return 0 - a.m_i2.CompareTo(b.m_i2);
            }
        }
        /// <summary>
        /// Ascending comparer on the third element alone, which is the last tie-breaker in
        /// CompareTo but the only key here.
        /// </summary>
        public class ConfrontaPerEle3Cres :
            System.Collections.IComparer,
            System.Collections.Generic.IComparer<GenTernaStr<T1, T2, T3>>
        {
            public ConfrontaPerEle3Cres()
            {
            }
            public int Compare(object a, object b)
            {
                if ((a == null) && (b == null)) return 0;
                if (a == null) return 1;
                if (b == null) return -1;
                var xa = (GenTernaStr<T1, T2, T3>)a;
                var xb = (GenTernaStr<T1, T2, T3>)b;
                return this.Compare(xa, xb);
            }
            public int Compare(GenTernaStr<T1, T2, T3> a, GenTernaStr<T1, T2, T3> b)
            {
                return a.m_i3.CompareTo(b.m_i3);
            }
        }
        public class ConfrontaPerEle3Decr :
            System.Collections.IComparer,
            System.Collections.Generic.IComparer<GenTernaStr<T1, T2, T3>>
        {
            public ConfrontaPerEle3Decr()
            {
            }
            public int Compare(object a, object b)
            {
                if ((a == null) && (b == null)) return 0;
                // A null on the left counts as smaller, so nulls sort before all values, as in the
                // other descending comparers.
                if (a == null) return -1;
                if (b == null) return 1;
                var xa = (GenTernaStr<T1, T2, T3>)a;
                var xb = (GenTernaStr<T1, T2, T3>)b;
                return this.Compare(xa, xb);
            }
            public int Compare(GenTernaStr<T1, T2, T3> a, GenTernaStr<T1, T2, T3> b)
            {
                // Negates the element result, so the largest Ele3 values come first.
                return 0 - a.m_i3.CompareTo(b.m_i3);
            }
        }
    }
}
