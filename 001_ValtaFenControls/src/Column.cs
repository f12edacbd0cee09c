using System;
using System.Collections.ObjectModel;

namespace ValtaFen.Controls
{
    /// <summary>
    /// One column of a data layout: the source field it shows, how its values are read, and its
    /// grouping level (-1 when the column is not grouped).
    /// </summary>
    public class Column
    {
        public string DataField = "";
        public ColumnType ColumnType = ColumnType.Text;
        public int GroupIndex = -1;
        public bool AutoHeight;

        public Column(string datafield, ColumnType columntype)
        {
            DataField = datafield;
            ColumnType = columntype;
        }

        static bool Empty(object value) { return value == null || value is DBNull; }

        public string ToString(object value) { return Empty(value) ? "" : value.ToString(); }
        public bool ToBoolean(object value) { return !Empty(value) && Convert.ToBoolean(value); }
        public DateTime ToDateTime(object value) { return Empty(value) ? DateTime.MinValue : Convert.ToDateTime(value); }
        public double ToNumeric(object value) { return Empty(value) ? 0 : Convert.ToDouble(value); }
    }

    public class ColumnCollection : Collection<Column>
    {
        /// <summary>
        /// Finds a column by its data field, ignoring case as the sort and filter names do; null
        /// when there is none.
        /// </summary>
        public Column ColumnByName(string name)
        {
            foreach (Column c in this)
            {
                if (string.Equals(c.DataField, name, StringComparison.OrdinalIgnoreCase)) return c;
            }
            return null;
        }
    }
}
