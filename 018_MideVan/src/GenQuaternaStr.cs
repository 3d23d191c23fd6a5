/*
 * Holds four struct elements as one value that can be copied, tested for equality and ordered.
 * CompareTo and the relational operators order lexicographically: the first element decides, and
 * each later one is checked only when all earlier ones tie. Equals checks all four elements with
 * their own Equals, and == and != go through it. Each nested comparer sorts on a single element,
 * ascending or descending. Its object overload handles nulls and unboxes, then calls its typed
 * overload, so either IComparer form can be passed to a sort.
 */
#region Using directives

using System;

#endregion

namespace MideVan
{
    /// <summary>
    /// Every element type must be a struct that can equate and compare itself, because Equals and
    /// CompareTo call those members directly on each field.
    /// </summary>
    [Serializable]
    public struct GenQuaternaStr<T1, T2, T3, T4> : ICloneable, IComparable, IEquatable<GenQuaternaStr<T1, T2, T3, T4>>, IComparable<GenQuaternaStr<T1, T2, T3, T4>>
        where T1 : struct, IEquatable<T1>, IComparable<T1>
        where T2 : struct, IEquatable<T2>, IComparable<T2>
        where T3 : struct, IEquatable<T3>, IComparable<T3>
        where T4 : struct, IEquatable<T4>, IComparable<T4>
    {
        /// <summary>
        /// The fields are in key order: m_i1 is compared first and m_i4 last, in both Equals and
        /// CompareTo.
        /// </summary>
        private T1 m_i1;
        private T2 m_i2;
        private T3 m_i3;
        private T4 m_i4;
        /// <summary>
        /// All four elements are their type's default; for GenQuaternaStr&lt;int, int, long,
        /// double&gt; that is (0, 0, 0, 0.0), which equals a default-constructed value.
        /// </summary>
        public static GenQuaternaStr<T1, T2, T3, T4> Zero
        {
            get
            {
                return new GenQuaternaStr<T1, T2, T3, T4>(default(T1), default(T2), default(T3), default(T4));
            }
        }

        public GenQuaternaStr(T1 i1, T2 i2, T3 i3, T4 i4)
        {
            // Resets the struct to defaults before each field is overwritten with its argument.
            this = new GenQuaternaStr<T1, T2, T3, T4>();
            this.m_i1 = i1;
            this.m_i2 = i2;
            this.m_i3 = i3;
            this.m_i4 = i4;
        }
        /// <summary>
        /// Copies o field by field, which gives the same result as assigning o directly.
        /// </summary>
        public GenQuaternaStr(GenQuaternaStr<T1, T2, T3, T4> o)
        {
            this = new GenQuaternaStr<T1, T2, T3, T4>();
            this.m_i1 = o.m_i1;
            this.m_i2 = o.m_i2;
            this.m_i3 = o.m_i3;
            this.m_i4 = o.m_i4;
        }

        public T1 Ele1
        {
            get { return this.m_i1; }
            // Setters act on the variable they are called on only; a copy taken from elsewhere
            // keeps its old value.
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
        public T4 Ele4
        {
            get { return this.m_i4; }
            set { this.m_i4 = value; }
        }
        /// <summary>
        /// Explicit ICloneable member; it returns the typed Clone result boxed as object.
        /// </summary>
        object ICloneable.Clone()
        {
            return this.Clone();
        }
        /// <summary>
        /// Builds a new value from the four current element values.
        /// </summary>
        public GenQuaternaStr<T1, T2, T3, T4> Clone()
        {
            return new GenQuaternaStr<T1, T2, T3, T4>(this.m_i1, this.m_i2, this.m_i3, this.m_i4);
        }
        /// <summary>
        /// Only a boxed value of this exact closed type gets past the type test; anything else, or
        /// different type arguments, gives false.
        /// </summary>
        public override bool Equals(object obj)
        {
            if (!(obj is GenQuaternaStr<T1, T2, T3, T4>)) return false; // Return false an also if obj is a null
            return this.Equals((GenQuaternaStr<T1, T2, T3, T4>)obj);
        }
        public bool Equals(GenQuaternaStr<T1, T2, T3, T4> o)
        {
            // The checks stop at the first element that differs, so later elements are compared
            // only when all earlier ones are equal.
            if (!this.m_i1.Equals(o.m_i1) ||
                !this.m_i2.Equals(o.m_i2) ||
                !this.m_i3.Equals(o.m_i3) ||
                !this.m_i4.Equals(o.m_i4)) return false;
            return true;
        }
        public static bool operator ==(GenQuaternaStr<T1, T2, T3, T4> a, GenQuaternaStr<T1, T2, T3, T4> b)
        {
            return a.Equals(b);
        }
        public static bool operator !=(GenQuaternaStr<T1, T2, T3, T4> a, GenQuaternaStr<T1, T2, T3, T4> b)
        {
            return !(a == b);
        }
        public int CompareTo(object obj)
        {
            // Null ranks below every value. A non-null object of another type makes the unboxing
            // cast throw InvalidCastException.
            if (obj == null) return 1;
            var o = (GenQuaternaStr<T1, T2, T3, T4>)obj;
            return this.CompareTo(o);
        }
        /// <summary>
        /// The result is normalised to -1, 0 or 1. For example, (1, 2, 3, 9) against (1, 2, 4, 0)
        /// ties on the first two elements and returns -1 at the third, so the fourth element is
        /// never reached.
        /// </summary>
        public int CompareTo(GenQuaternaStr<T1, T2, T3, T4> obj)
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
            i = this.m_i4.CompareTo(obj.m_i4);
            if (i < 0) return -1;
            if (i > 0) return 1;
            return 0;
        }
        /// <summary>
        /// The relational operators test only the sign of CompareTo, so they share its
        /// element-by-element order.
        /// </summary>
        public static bool operator <(GenQuaternaStr<T1, T2, T3, T4> a, GenQuaternaStr<T1, T2, T3, T4> b)
        {
            if (a.CompareTo(b) < 0) return true;
            return false;
        }
        public static bool operator >(GenQuaternaStr<T1, T2, T3, T4> a, GenQuaternaStr<T1, T2, T3, T4> b)
        {
            if (a.CompareTo(b) > 0) return true;
            return false;
        }
        public static bool operator <=(GenQuaternaStr<T1, T2, T3, T4> a, GenQuaternaStr<T1, T2, T3, T4> b)
        {
            if (a.CompareTo(b) <= 0) return true;
            return false;
        }
        public static bool operator >=(GenQuaternaStr<T1, T2, T3, T4> a, GenQuaternaStr<T1, T2, T3, T4> b)
        {
            if (a.CompareTo(b) >= 0) return true;
            return false;
        }
        /// <summary>
        /// Ascending comparer on the first element only. The other three elements are ignored, so
        /// values sharing Ele1 compare as 0.
        /// </summary>
        public class ConfrontaPerEle1Cres :
            System.Collections.IComparer,
            System.Collections.Generic.IComparer<GenQuaternaStr<T1, T2, T3, T4>>
        {
            public ConfrontaPerEle1Cres()
            {
            }
            public int Compare(object a, object b)
            {
                // Two nulls tie; otherwise a null counts as greater, which puts nulls last in an
                // ascending sort.
                if ((a == null) && (b == null)) return 0;
                if (a == null) return 1;
                if (b == null) return -1;
                var xa = (GenQuaternaStr<T1, T2, T3, T4>)a;
                var xb = (GenQuaternaStr<T1, T2, T3, T4>)b;
                return this.Compare(xa, xb);
            }
            public int Compare(GenQuaternaStr<T1, T2, T3, T4> a, GenQuaternaStr<T1, T2, T3, T4> b)
            {
                // Returns the element's CompareTo result without normalising it, so callers should
                // test only its sign.
                return a.m_i1.CompareTo(b.m_i1);
            }
        }
        /// <summary>
        /// Descending counterpart with mirrored null handling, so its order is exactly the reverse
        /// of ConfrontaPerEle1Cres, with nulls first.
        /// </summary>
        public class ConfrontaPerEle1Decr :
            System.Collections.IComparer,
            System.Collections.Generic.IComparer<GenQuaternaStr<T1, T2, T3, T4>>
        {
            public ConfrontaPerEle1Decr()
            {
            }
            public int Compare(object a, object b)
            {
                if ((a == null) && (b == null)) return 0;
                if (a == null) return -1;
                if (b == null) return 1;
                var xa = (GenQuaternaStr<T1, T2, T3, T4>)a;
                var xb = (GenQuaternaStr<T1, T2, T3, T4>)b;
                return this.Compare(xa, xb);
            }
            public int Compare(GenQuaternaStr<T1, T2, T3, T4> a, GenQuaternaStr<T1, T2, T3, T4> b)
            {
                // If a.Ele1 is 7 and b.Ele1 is 3, the element CompareTo is positive, so this
                // returns a negative value and 7 sorts before 3.
                return 0 - a.m_i1.CompareTo(b.m_i1);
            }
        }
        /// <summary>
        /// The same single-key scheme, keyed on the second element, ascending here and descending
        /// in ConfrontaPerEle2Decr.
        /// </summary>
        public class ConfrontaPerEle2Cres :
            System.Collections.IComparer,
            System.Collections.Generic.IComparer<GenQuaternaStr<T1, T2, T3, T4>>
        {
            public ConfrontaPerEle2Cres()
            {
            }
            public int Compare(object a, object b)
            {
                if ((a == null) && (b == null)) return 0;
                if (a == null) return 1;
                if (b == null) return -1;
                var xa = (GenQuaternaStr<T1, T2, T3, T4>)a;
                var xb = (GenQuaternaStr<T1, T2, T3, T4>)b;
                return this.Compare(xa, xb);
            }
            public int Compare(GenQuaternaStr<T1, T2, T3, T4> a, GenQuaternaStr<T1, T2, T3, T4> b)
            {
                return a.m_i2.CompareTo(b.m_i2);
            }
        }
        public class ConfrontaPerEle2Decr :
            System.Collections.IComparer,
            System.Collections.Generic.IComparer<GenQuaternaStr<T1, T2, T3, T4>>
        {
            public ConfrontaPerEle2Decr()
            {
            }
            public int Compare(object a, object b)
            {
                if ((a == null) && (b == null)) return 0;
                if (a == null) return -1;
                if (b == null) return 1;
                var xa = (GenQuaternaStr<T1, T2, T3, T4>)a;
                var xb = (GenQuaternaStr<T1, T2, T3, T4>)b;
                return this.Compare(xa, xb);
            }
            public int Compare(GenQuaternaStr<T1, T2, T3, T4> a, GenQuaternaStr<T1, T2, T3, T4> b)
            {
                return 0 - a.m_i2.CompareTo(b.m_i2);
            }
        }
        /// <summary>
        /// Ascending comparer on the third element alone; the same null placement applies as in the
        /// other ascending comparers.
        /// </summary>
        public class ConfrontaPerEle3Cres :
            System.Collections.IComparer,
            System.Collections.Generic.IComparer<GenQuaternaStr<T1, T2, T3, T4>>
        {
            public ConfrontaPerEle3Cres()
            {
            }
            public int Compare(object a, object b)
            {
                if ((a == null) && (b == null)) return 0;
                if (a == null) return 1;
                if (b == null) return -1;
                var xa = (GenQuaternaStr<T1, T2, T3, T4>)a;
                var xb = (GenQuaternaStr<T1, T2, T3, T4>)b;
                return this.Compare(xa, xb);
            }
            public int Compare(GenQuaternaStr<T1, T2, T3, T4> a, GenQuaternaStr<T1, T2, T3, T4> b)
            {
                return a.m_i3.CompareTo(b.m_i3);
            }
        }
        /// <summary>
        /// Descending on the third element, with nulls placed first.
        /// </summary>
        public class ConfrontaPerEle3Decr :
            System.Collections.IComparer,
            System.Collections.Generic.IComparer<GenQuaternaStr<T1, T2, T3, T4>>
        {
            public ConfrontaPerEle3Decr()
            {
            }
            public int Compare(object a, object b)
            {
                if ((a == null) && (b == null)) return 0;
                if (a == null) return -1;
                if (b == null) return 1;
                var xa = (GenQuaternaStr<T1, T2, T3, T4>)a;
                var xb = (GenQuaternaStr<T1, T2, T3, T4>)b;
                return this.Compare(xa, xb);
            }
            public int Compare(GenQuaternaStr<T1, T2, T3, T4> a, GenQuaternaStr<T1, T2, T3, T4> b)
            {
                return 0 - a.m_i3.CompareTo(b.m_i3);
            }
        }
        /// <summary>
        /// Ascending comparer on the fourth element alone, which is the last tie-breaker in
        /// CompareTo but the only key here.
        /// </summary>
        public class ConfrontaPerEle4Cres :
            System.Collections.IComparer,
            System.Collections.Generic.IComparer<GenQuaternaStr<T1, T2, T3, T4>>
        {
            public ConfrontaPerEle4Cres()
            {
            }
            public int Compare(object a, object b)
            {
                if ((a == null) && (b == null)) return 0;
                if (a == null) return 1;
                if (b == null) return -1;
                var xa = (GenQuaternaStr<T1, T2, T3, T4>)a;
                var xb = (GenQuaternaStr<T1, T2, T3, T4>)b;
                return this.Compare(xa, xb);
            }
            public int Compare(GenQuaternaStr<T1, T2, T3, T4> a, GenQuaternaStr<T1, T2, T3, T4> b)
            {
                return a.m_i4.CompareTo(b.m_i4);
            }
        }
        public class ConfrontaPerEle4Decr :
            System.Collections.IComparer,
            System.Collections.Generic.IComparer<GenQuaternaStr<T1, T2, T3, T4>>
        {
            public ConfrontaPerEle4Decr()
            {
            }
            public int Compare(object a, object b)
            {
                if ((a == null) && (b == null)) return 0;
                // As in every descending comparer, a null on the left counts as smaller, so nulls
                // sort ahead of all values.
                if (a == null) return -1;
                if (b == null) return 1;
                var xa = (GenQuaternaStr<T1, T2, T3, T4>)a;
                var xb = (GenQuaternaStr<T1, T2, T3, T4>)b;
                return this.Compare(xa, xb);
            }
            public int Compare(GenQuaternaStr<T1, T2, T3, T4> a, GenQuaternaStr<T1, T2, T3, T4> b)
            {
                // Negates the element result, so the largest Ele4 values come first.
                return 0 - a.m_i4.CompareTo(b.m_i4);
            }
        }
    }
}
