/*
 * Defines a sort record with an ID and one value field per kind, plus comparers that order records
 * by one field ascending or, in the DESC variants, descending by negating the ascending result.
 * Each comparer reads only its own field.
 */
using System;
using System.Collections.Generic;

namespace ValtaFen.Controls
{
	internal class SortItem
	{
		public int ID;
		public double FloatValue;
		public string StrValue;
		public DateTime DateValue;
		public bool BoolValue;
	};
    /// <summary>
    /// double.CompareTo ranks NaN below every other value, including negative infinity.
    /// </summary>
    internal class NumericComparer : System.Collections.Generic.IComparer<SortItem>
    {
        public int Compare(SortItem a1, SortItem a2)
        {
            return a1.FloatValue.CompareTo(a2.FloatValue);
        }
    }

    internal class NumericComparerDESC : System.Collections.Generic.IComparer<SortItem>
    {
        public int Compare(SortItem a1, SortItem a2)
        {
            // Negating flips the order: 1.5 against 2.0 gives -1 ascending, so this returns 1 and
            // 2.0 comes first.
            return -a1.FloatValue.CompareTo(a2.FloatValue);
        }
    }

    internal class StringComparer : System.Collections.Generic.IComparer<SortItem>
    {
        public int Compare(SortItem a1, SortItem a2)
        {
            // Culture-sensitive; a null a1.StrValue throws NullReferenceException, while a null
            // a2.StrValue sorts first.
            return a1.StrValue.CompareTo(a2.StrValue);
        }
    }
    internal class StringComparerDESC : System.Collections.Generic.IComparer<SortItem>
    {
        public int Compare(SortItem a1, SortItem a2)
        {
            return -a1.StrValue.CompareTo(a2.StrValue);
        }
    }

    internal class DateTimeComparer : System.Collections.Generic.IComparer<SortItem>
    {
        public int Compare(SortItem a1, SortItem a2)
        {
            return a1.DateValue.CompareTo(a2.DateValue);
        }
    }

    internal class DateTimeComparerDESC : System.Collections.Generic.IComparer<SortItem>
    {
        public int Compare(SortItem a1, SortItem a2)
        {
            return -a1.DateValue.CompareTo(a2.DateValue);
        }
    }

    internal class BoolComparer : System.Collections.Generic.IComparer<SortItem>
    {
        public int Compare(SortItem a1, SortItem a2)
        {
            // bool.CompareTo ranks false before true.
            return a1.BoolValue.CompareTo(a2.BoolValue);
        }
    }

    internal class BoolComparerDESC : System.Collections.Generic.IComparer<SortItem>
    {
        public int Compare(SortItem a1, SortItem a2)
        {
            return -a1.BoolValue.CompareTo(a2.BoolValue);
        }
    }
}
